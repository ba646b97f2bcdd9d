' Builds paired credit and debit voucher lines that reconcile accrued vacation cost against
' employee movement lists, in five variants: open balance (increase and decrease), added vacations
' (increase and decrease) and adjustment vacations (increase). Each routine asks a cost helper for
' signed costs per vacation type. It keeps only mapping rules whose DebitAccount differs from the
' credit transaction-type constant and whose credit account nature is Vacation. For each kept rule
' it finds the cost for that employee's entitlement vacation type, then writes a credit-account
' line and a debit-account line through UpdateVoucherDetails, or calls InsertBOErrorLog when the
' account number is Nothing. BOVoucher, RecordNumber and ErrorRecordNumber are passed by reference
' through every call, so any change the callees make carries forward to later calls and back to
' the caller.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Entities.Extensions.SystemViews

Namespace Bayan.Business.PR
Partial Public Class PR
    Inherits BusinessManagerBase
    Implements IPR

#Region "Vacations"
    ''' <summary>
    ''' Posts the open-balance reconciliation for the movements in PartialIncreases, and the sign of
    ''' the cost picks the line direction. A positive cost writes the credit-account line with flags
    ''' (True, True) and the debit-account line with (False, False). A negative cost is made
    ''' positive with Math.Abs, and the third flag is swapped on both lines. A zero cost matches
    ''' neither branch, so the rule yields no voucher line and no error log.
    ''' </summary>
    Private Sub CreateAccrualVacationPartialIncreaseOpenBalanceReconciliationDetails(ByVal STManager As Interfaces.ST.IST,
                                                                                     ByVal MonthlyPayrollsVacation As List(Of Entities.MonthlyPayrollVacation),
                                                                                     ByRef BOVoucher As Entities.BOVoucher,
                                                                                     ByVal BOTCodeSources As List(Of Entities.BOTCodeSource),
                                                                                     ByVal MonthDaysModeCode As String,
                                                                                     ByVal EmployeesVacationEntitlements As List(Of Entities.EmployeeVacationEntitlement),
                                                                                     ByVal EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule),
                                                                                     ByVal PartialIncreases As List(Of Entities.EmployeeMovement),
                                                                                     ByRef RecordNumber As Integer,
                                                                                     ByRef ErrorRecordNumber As Integer)

        'internal variables
        Dim Cost As Decimal
        ' Built once per rule. The credit text is written first and then turned into the debit
        ' text by a Replace on the same string, so the credit call must run before that Replace.
        Dim Narration As String
        ' Filled once, before the loop, by the open-balance partial-increase cost helper. Each
        ' entry carries VacationTypeCode, VacationTypeName and a signed Cost, and the loop looks
        ' entries up by vacation type only.
        Dim MonthlyPayrollVacationCosts As List(Of MonthlyPayrollVacationCost)
        ' Never assigned in this routine, so every UpdateVoucherDetails call below receives a
        ' Nullable with no value for this argument.
        Dim BOTCodeSourceFilter1Value As Nullable(Of Decimal)
        'get monthlyPayroll vacation open balance partial increase reconciliation for open balance cost
        MonthlyPayrollVacationCosts = GetMonthlyPayrollVacationOpenBalancePartialIncreaseReconciliationCost(MonthlyPayrollsVacation,
                                                         EmployeesVacationEntitlements,
                                                         PartialIncreases,
                                                         MonthDaysModeCode)
        'get employees with debit account yes
        Dim EmployeesWithInsurances As List(Of BOVoucherEmployeeMappingRule) = EmployeesWithRules.Where(Function(EmployeeWithRule) EmployeeWithRule.DebitAccount <> Entities.Extensions.Constants.TransactionTypeCredit_Value And
                                                                                                         EmployeeWithRule.CreditAccountNatureCode = BACreditAccountNature.Vacation).ToList
        'loop on employees
        For Each EmployeesWithInsurance In EmployeesWithInsurances

            ' check if Cost > 0 save credit line and save debit line alse
            'save credit if cost<0 else save debit
            Dim MonthlyPayrollVacationCost As MonthlyPayrollVacationCost = MonthlyPayrollVacationCosts.Where(Function(x) x.VacationTypeCode = EmployeesWithInsurance.MonthlyPayroll.EmployeeVacationEntitlement.VacationTypeCode).FirstOrDefault
            ' The lookup above matches only on the entitlement's VacationTypeCode. Two rules for
            ' different employees with the same vacation type therefore post the same Cost. The
            ' cost list must hold an entry for every vacation type the filtered rules reach;
            ' otherwise FirstOrDefault yields Nothing and this read throws NullReferenceException.
            Cost = MonthlyPayrollVacationCost.Cost
            ' Prefix shared by both lines of this rule. For example, a VacationTypeName of
            ' "Annual" gives "Vacation type: Annual", and the branch below appends a direction
            ' suffix to it.
            Narration = "Vacation type: " & MonthlyPayrollVacationCost.VacationTypeName
            ' Example: a Cost of 150 takes this branch. A Cost of -150 takes the ElseIf and posts
            ' 150. A Cost of exactly 0 takes neither branch and is skipped silently.
            If Cost > 0 Then
                'get description of credit
                Narration = Narration & "-AP partial increase reconciliation for open balance"
                'save credit Line voucher detail
                If EmployeesWithInsurance.CRAccountNumber IsNot Nothing Then
                    ' Credit-account line for a positive cost. In every routine in this file the
                    ' fourth flag is True on the credit-account line and False on the
                    ' debit-account line, and within each pair the third flag takes opposite
                    ' values on the two lines.
                    UpdateVoucherDetails(STManager,
                                         EmployeesWithInsurance,
                                         True,
                                         True,
                                         Cost,
                                         Narration,
                                         RecordNumber,
                                         BOVoucher,
                                         MonthlyPayrollVacationCost.VacationTypeCode,
                                         BOTCodeSources,
                                         Nothing,
                                         Nothing,
                                         BOTCodeSourceFilter1Value,
                                         False)
                Else
                    'insert error log
                    InsertBOErrorLog(EmployeesWithInsurance.MonthlyPayroll.ClusterCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PropertyCode,
                                     EmployeesWithInsurance.MonthlyPayroll.EmployeeNumber,
                                     BOVoucher.VoucherTypeCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PayMonth,
                                     ErrorRecordNumber,
                                     Cost,
                                     Narration,
                                     BOVoucher)

                End If
                'get description of debit
                Narration = Narration.Replace("AP partial increase reconciliation for open balance", "Expense partial increase reconciliation for open balance")
                'save debit Line voucher detail
                If EmployeesWithInsurance.DBAccountNumber IsNot Nothing Then
                    ' Runs whether the credit side above was posted or logged as an error, so a
                    ' missing CRAccountNumber does not stop the debit side. Narration now reads,
                    ' for example, "Vacation type: Annual-Expense partial increase reconciliation
                    ' for open balance".
                    UpdateVoucherDetails(STManager,
                                         EmployeesWithInsurance,
                                         False,
                                         False,
                                         Cost,
                                         Narration,
                                         RecordNumber,
                                         BOVoucher,
                                         MonthlyPayrollVacationCost.VacationTypeCode,
                                         BOTCodeSources,
                                         Nothing,
                                         Nothing,
                                         BOTCodeSourceFilter1Value,
                                         False)
                Else
                    'insert error log
                    InsertBOErrorLog(EmployeesWithInsurance.MonthlyPayroll.ClusterCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PropertyCode,
                                     EmployeesWithInsurance.MonthlyPayroll.EmployeeNumber,
                                     BOVoucher.VoucherTypeCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PayMonth,
                                     ErrorRecordNumber,
                                     Cost,
                                     Narration,
                                     BOVoucher)
                End If
            ElseIf Cost < 0 Then
                'get description of credit
                Cost = Math.Abs(Cost)
                ' By this point Math.Abs has made Cost positive (for example, -120.50 becomes
                ' 120.50). Both lines and any error log therefore get a positive amount, and the
                ' direction is carried only by the swapped third flag. The Replace below searches
                ' for exactly this suffix, so the two strings must stay identical, or the debit
                ' line keeps the AP narration.
                Narration = Narration + "-AP parital increase reconciliation for open balance"
                'save credit Line voucher detail
                If EmployeesWithInsurance.CRAccountNumber IsNot Nothing Then
                    ' Credit-account line in the negative branch: the third flag is False, the
                    ' reverse of the positive branch's credit line.
                    UpdateVoucherDetails(STManager,
                                         EmployeesWithInsurance,
                                         False,
                                         True,
                                         Cost,
                                         Narration,
                                         RecordNumber,
                                         BOVoucher,
                                         MonthlyPayrollVacationCost.VacationTypeCode,
                                         BOTCodeSources,
                                         Nothing,
                                         Nothing,
                                         BOTCodeSourceFilter1Value,
                                         False)
                Else
                    'insert error log
                    InsertBOErrorLog(EmployeesWithInsurance.MonthlyPayroll.ClusterCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PropertyCode,
                                     EmployeesWithInsurance.MonthlyPayroll.EmployeeNumber,
                                     BOVoucher.VoucherTypeCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PayMonth,
                                     ErrorRecordNumber,
                                     Cost,
                                     Narration,
                                     BOVoucher)
                End If
                'get description of debit
                Narration = Narration.Replace("AP parital increase reconciliation for open balance", "Expense partial increse reconciliation for open balance")
                'save debit Line voucher detail
                If EmployeesWithInsurance.DBAccountNumber IsNot Nothing Then
                    ' Debit-account line in the negative branch: the third flag is True. Its
                    ' narration is the result of the Replace just above, applied to the credit
                    ' text built in this branch.
                    UpdateVoucherDetails(STManager,
                                         EmployeesWithInsurance,
                                         True,
                                         False,
                                         Cost,
                                         Narration,
                                         RecordNumber,
                                         BOVoucher,
                                         MonthlyPayrollVacationCost.VacationTypeCode,
                                         BOTCodeSources,
                                         Nothing,
                                         Nothing,
                                         BOTCodeSourceFilter1Value,
                                         False)
                Else
                    'insert error log
                    InsertBOErrorLog(EmployeesWithInsurance.MonthlyPayroll.ClusterCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PropertyCode,
                                     EmployeesWithInsurance.MonthlyPayroll.EmployeeNumber,
                                     BOVoucher.VoucherTypeCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PayMonth,
                                     ErrorRecordNumber,
                                     Cost,
                                     Narration,
                                     BOVoucher)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same flow as the increase open-balance routine, but fed PartialDecreases and the decrease
    ''' open-balance cost helper, with the flags mirrored. A positive cost writes the credit-account
    ''' line with (False, True) and the debit-account line with (True, False). A negative cost, made
    ''' positive, writes (True, True) and (False, False). A zero cost posts nothing and logs
    ''' nothing.
    ''' </summary>
    Private Sub CreateAccrualVacationPartialDecreaseOpenBalanceReconciliationDetails(ByVal STManager As Interfaces.ST.IST,
                                                                                     ByVal MonthlyPayrollsVacation As List(Of Entities.MonthlyPayrollVacation),
                                                                                     ByRef BOVoucher As Entities.BOVoucher,
                                                                                     ByVal BOTCodeSources As List(Of Entities.BOTCodeSource),
                                                                                     ByVal MonthDaysModeCode As String,
                                                                                     ByVal EmployeesVacationEntitlements As List(Of Entities.EmployeeVacationEntitlement),
                                                                                     ByVal EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule),
                                                                                     ByVal PartialDecreases As List(Of Entities.EmployeeMovement),
                                                                                     ByRef RecordNumber As Integer,
                                                                                     ByRef ErrorRecordNumber As Integer)

        'internal variables
        Dim Cost As Decimal
        ' Holds the credit text first. It becomes the debit text through a Replace on this same
        ' string, so the order credit, Replace, debit must be kept.
        Dim Narration As String
        ' Signed costs per vacation type, returned by the decrease open-balance helper and read
        ' inside the loop by vacation type code.
        Dim MonthlyPayrollVacationCosts As List(Of MonthlyPayrollVacationCost)
        ' Never assigned here, so each UpdateVoucherDetails call gets a Nullable with no value.
        Dim BOTCodeSourceFilter1Value As Nullable(Of Decimal)
        'get monthlyPayroll vacation open balance partial decrease reconciliation for open balance cost
        MonthlyPayrollVacationCosts = GetMonthlyPayrollVacationOpenBalancePartialDecreaseReconciliationCost(MonthlyPayrollsVacation,
                                                         EmployeesVacationEntitlements,
                                                         PartialDecreases,
                                                         MonthDaysModeCode)
        'get employees with debit account yes
        Dim EmployeesWithInsurances As List(Of BOVoucherEmployeeMappingRule) = EmployeesWithRules.Where(Function(EmployeeWithRule) EmployeeWithRule.DebitAccount <> Entities.Extensions.Constants.TransactionTypeCredit_Value And
                                                                                                         EmployeeWithRule.CreditAccountNatureCode = BACreditAccountNature.Vacation).ToList
        'loop on employees
        For Each EmployeesWithInsurance In EmployeesWithInsurances

            ' check if Cost > 0 save credit line and save debit line alse
            'save credit if cost<0 else save debit
            Dim MonthlyPayrollVacationCost As MonthlyPayrollVacationCost = MonthlyPayrollVacationCosts.Where(Function(x) x.VacationTypeCode = EmployeesWithInsurance.MonthlyPayroll.EmployeeVacationEntitlement.VacationTypeCode).FirstOrDefault
            ' Same precondition as the other routines: every vacation type reached through the
            ' filtered rules needs a cost entry, or FirstOrDefault returns Nothing and this read
            ' throws. Rules sharing a vacation type all post the same Cost.
            Cost = MonthlyPayrollVacationCost.Cost
            ' Prefix shared by the credit and debit narrations of this rule, for example "Vacation
            ' type: Annual".
            Narration = "Vacation type: " & MonthlyPayrollVacationCost.VacationTypeName
            ' Example: Cost 80 posts 80 through this branch. Cost -80 posts 80 through the ElseIf
            ' with the flags swapped. Cost 0 produces nothing.
            If Cost > 0 Then
                'get description of credit
                Narration = Narration & "-AP partial decrease reconciliation for open balance"
                'save credit Line voucher detail
                If EmployeesWithInsurance.CRAccountNumber IsNot Nothing Then
                    ' Credit-account line for a positive decrease cost, with the third flag False
                    ' and the fourth flag True.
                    UpdateVoucherDetails(STManager,
                                         EmployeesWithInsurance,
                                         False,
                                         True,
                                         Cost,
                                         Narration,
                                         RecordNumber,
                                         BOVoucher,
                                         MonthlyPayrollVacationCost.VacationTypeCode,
                                         BOTCodeSources,
                                         Nothing,
                                         Nothing,
                                         BOTCodeSourceFilter1Value,
                                         False)
                Else
                    'insert error log
                    InsertBOErrorLog(EmployeesWithInsurance.MonthlyPayroll.ClusterCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PropertyCode,
                                     EmployeesWithInsurance.MonthlyPayroll.EmployeeNumber,
                                     BOVoucher.VoucherTypeCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PayMonth,
                                     ErrorRecordNumber,
                                     Cost,
                                     Narration,
                                     BOVoucher)
                End If
                'get description of debit
                Narration = Narration.Replace("AP partial decrease reconciliation for open balance", "Expense partial decrease reconciliation for open balance")
                'save debit Line voucher detail
                If EmployeesWithInsurance.DBAccountNumber IsNot Nothing Then
                    ' Debit-account line paired with the credit line above, with the third flag
                    ' True. It is written even when the credit side went to the error log.
                    UpdateVoucherDetails(STManager,
                                     EmployeesWithInsurance,
                                     True,
                                     False,
                                     Cost,
                                     Narration,
                                     RecordNumber,
                                     BOVoucher,
                                     MonthlyPayrollVacationCost.VacationTypeCode,
                                     BOTCodeSources,
                                     Nothing,
                                     Nothing,
                                     BOTCodeSourceFilter1Value,
                                     False)
                Else
                    'insert error log
                    InsertBOErrorLog(EmployeesWithInsurance.MonthlyPayroll.ClusterCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PropertyCode,
                                     EmployeesWithInsurance.MonthlyPayroll.EmployeeNumber,
                                     BOVoucher.VoucherTypeCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PayMonth,
                                     ErrorRecordNumber,
                                     Cost,
                                     Narration,
                                     BOVoucher)
                End If
            ElseIf Cost < 0 Then
                'get description of credit
                Cost = Math.Abs(Cost)
                ' Cost is already positive here. This suffix is the exact search text of the
                ' Replace below; if either string changes alone, the debit line is posted with the
                ' AP wording.
                Narration = Narration + "-AP parital decrease reconciliation for open balance"
                'save credit Line voucher detail
                If EmployeesWithInsurance.CRAccountNumber IsNot Nothing Then
                    ' Credit-account line in the negative branch, with the third flag True,
                    ' swapped from the positive branch.
                    UpdateVoucherDetails(STManager,
                                         EmployeesWithInsurance,
                                         True,
                                         True,
                                         Cost,
                                         Narration,
                                         RecordNumber,
                                         BOVoucher,
                                         MonthlyPayrollVacationCost.VacationTypeCode,
                                         BOTCodeSources,
                                         Nothing,
                                         Nothing,
                                         BOTCodeSourceFilter1Value,
                                         False)
                Else
                    'insert error log
                    InsertBOErrorLog(EmployeesWithInsurance.MonthlyPayroll.ClusterCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PropertyCode,
                                     EmployeesWithInsurance.MonthlyPayroll.EmployeeNumber,
                                     BOVoucher.VoucherTypeCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PayMonth,
                                     ErrorRecordNumber,
                                     Cost,
                                     Narration,
                                     BOVoucher)
                End If
                'get description of debit
                Narration = Narration.Replace("AP parital decrease reconciliation for open balance", "Expense partial decrease reconciliation for open balance")
                'save debit Line voucher detail
                If EmployeesWithInsurance.DBAccountNumber IsNot Nothing Then
                    ' Debit-account line in the negative branch, with flags (False, False). Its
                    ' narration comes from the Replace above.
                    UpdateVoucherDetails(STManager,
                                     EmployeesWithInsurance,
                                     False,
                                     False,
                                     Cost,
                                     Narration,
                                     RecordNumber,
                                     BOVoucher,
                                     MonthlyPayrollVacationCost.VacationTypeCode,
                                     BOTCodeSources,
                                     Nothing,
                                     Nothing,
                                     BOTCodeSourceFilter1Value,
                                     False)

                Else
                    'insert error log
                    InsertBOErrorLog(EmployeesWithInsurance.MonthlyPayroll.ClusterCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PropertyCode,
                                     EmployeesWithInsurance.MonthlyPayroll.EmployeeNumber,
                                     BOVoucher.VoucherTypeCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PayMonth,
                                     ErrorRecordNumber,
                                     Cost,
                                     Narration,
                                     BOVoucher)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Added-vacations reconciliation for PartialIncreases. Unlike the open-balance routines, it
    ''' has no sign check: the helper's Cost goes to both lines exactly as returned, including zero
    ''' or negative values. The flags are fixed: (True, True) on the credit-account line and (False,
    ''' False) on the debit-account line.
    ''' </summary>
    Private Sub CreateAccrualVacationPartialIncreaseAddedReconciliationDetails(ByVal STManager As Interfaces.ST.IST,
                                                                                     ByVal MonthlyPayrollsVacation As List(Of Entities.MonthlyPayrollVacation),
                                                                                     ByRef BOVoucher As Entities.BOVoucher,
                                                                                     ByVal BOTCodeSources As List(Of Entities.BOTCodeSource),
                                                                                     ByVal MonthDaysModeCode As String,
                                                                                     ByVal EmployeesVacationEntitlements As List(Of Entities.EmployeeVacationEntitlement),
                                                                                     ByVal EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule),
                                                                                     ByVal PartialIncreases As List(Of Entities.EmployeeMovement),
                                                                                     ByRef RecordNumber As Integer,
                                                                                     ByRef ErrorRecordNumber As Integer)

        'internal variables
        Dim Cost As Decimal
        ' Rebuilt for each line from BaseNarration, rather than produced by a Replace, so the
        ' credit and debit suffixes do not need to share any text.
        Dim Narration As String
        ' The "Vacation type: <name>" prefix, kept separately so the debit narration can be built
        ' from it after the credit narration has been used.
        Dim BaseNarration As String
        ' Signed costs per vacation type from the added-vacations partial-increase helper.
        Dim MonthlyPayrollVacationCosts As List(Of MonthlyPayrollVacationCost)
        ' Never assigned, so it is passed with no value to both UpdateVoucherDetails calls.
        Dim BOTCodeSourceFilter1Value As Nullable(Of Decimal)
        'get monthlyPayroll vacation partial increase reconciliation for added vacation cost
        MonthlyPayrollVacationCosts = GetMonthlyPayrollVacationAddedPartialIncreaseReconciliationCost(MonthlyPayrollsVacation,
                                                         EmployeesVacationEntitlements,
                                                         PartialIncreases,
                                                         MonthDaysModeCode)
        'get employees with debit account yes
        Dim EmployeesWithInsurances As List(Of BOVoucherEmployeeMappingRule) = EmployeesWithRules.Where(Function(EmployeeWithRule) EmployeeWithRule.DebitAccount <> Entities.Extensions.Constants.TransactionTypeCredit_Value And
                                                                                                         EmployeeWithRule.CreditAccountNatureCode = BACreditAccountNature.Vacation).ToList
        'loop on employees
        For Each EmployeesWithInsurance In EmployeesWithInsurances

            ' save credit and debit
            Dim MonthlyPayrollVacationCost As MonthlyPayrollVacationCost = MonthlyPayrollVacationCosts.Where(Function(x) x.VacationTypeCode = EmployeesWithInsurance.MonthlyPayroll.EmployeeVacationEntitlement.VacationTypeCode).FirstOrDefault
            ' Math.Abs is not applied, so whatever sign the helper returns reaches
            ' UpdateVoucherDetails or InsertBOErrorLog unchanged. The cost list must contain this
            ' rule's vacation type, or the read throws on Nothing.
            Cost = MonthlyPayrollVacationCost.Cost
            ' For example, "Vacation type: Annual". This value is reused for the debit narration
            ' below.
            BaseNarration = "Vacation type: " & MonthlyPayrollVacationCost.VacationTypeName
            ' For example, "Vacation type: Annual-AP partial increase reconciliation for added
            ' vacations".
            Narration = BaseNarration & "-AP partial increase reconciliation for added vacations"
            'save credit Line voucher detail
            If EmployeesWithInsurance.CRAccountNumber IsNot Nothing Then
                    ' Credit-account line with flags (True, True). The amount is posted regardless
                    ' of its sign or size.
                    UpdateVoucherDetails(STManager,
                                         EmployeesWithInsurance,
                                         True,
                                         True,
                                         Cost,
                                         Narration,
                                         RecordNumber,
                                         BOVoucher,
                                         MonthlyPayrollVacationCost.VacationTypeCode,
                                         BOTCodeSources,
                                         Nothing,
                                         Nothing,
                                         BOTCodeSourceFilter1Value,
                                         False)
                Else
                'insert error log
                InsertBOErrorLog(EmployeesWithInsurance.MonthlyPayroll.ClusterCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PropertyCode,
                                     EmployeesWithInsurance.MonthlyPayroll.EmployeeNumber,
                                     BOVoucher.VoucherTypeCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PayMonth,
                                     ErrorRecordNumber,
                                     Cost,
                                     Narration,
                                     BOVoucher)

                End If
                'get description of debit
                Narration = BaseNarration & "-Expense partial increase reconciliation for added vacations"
                'save debit Line voucher detail
                If EmployeesWithInsurance.DBAccountNumber IsNot Nothing Then
                    ' The debit narration is BaseNarration plus the Expense suffix set just above.
                    ' This line is posted even if the credit side was written to the error log.
                    UpdateVoucherDetails(STManager,
                                         EmployeesWithInsurance,
                                         False,
                                         False,
                                         Cost,
                                         Narration,
                                         RecordNumber,
                                         BOVoucher,
                                         MonthlyPayrollVacationCost.VacationTypeCode,
                                         BOTCodeSources,
                                         Nothing,
                                         Nothing,
                                         BOTCodeSourceFilter1Value,
                                         False)
                Else
                    'insert error log
                    InsertBOErrorLog(EmployeesWithInsurance.MonthlyPayroll.ClusterCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PropertyCode,
                                     EmployeesWithInsurance.MonthlyPayroll.EmployeeNumber,
                                     BOVoucher.VoucherTypeCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PayMonth,
                                     ErrorRecordNumber,
                                     Cost,
                                     Narration,
                                     BOVoucher)
                End If
        Next

    End Sub

    ''' <summary>
    ''' Decrease counterpart of the added-vacations routine. It posts unconditionally with the
    ''' signed Cost from its own helper, with flags mirrored: (False, True) on the credit-account
    ''' line and (True, False) on the debit-account line.
    ''' </summary>
    Private Sub CreateAccrualVacationPartialDecreaseAddedReconciliationDetails(ByVal STManager As Interfaces.ST.IST,
                                                                                     ByVal MonthlyPayrollsVacation As List(Of Entities.MonthlyPayrollVacation),
                                                                                     ByRef BOVoucher As Entities.BOVoucher,
                                                                                     ByVal BOTCodeSources As List(Of Entities.BOTCodeSource),
                                                                                     ByVal MonthDaysModeCode As String,
                                                                                     ByVal EmployeesVacationEntitlements As List(Of Entities.EmployeeVacationEntitlement),
                                                                                     ByVal EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule),
                                                                                     ByVal PartialDecreases As List(Of Entities.EmployeeMovement),
                                                                                     ByRef RecordNumber As Integer,
                                                                                     ByRef ErrorRecordNumber As Integer)

        'internal variables
        Dim Cost As Decimal
        ' Set from BaseNarration separately for the credit and the debit line, so neither
        ' narration depends on the other's wording.
        Dim Narration As String
        ' Prefix shared by both narrations of one rule, for example "Vacation type: Annual".
        Dim BaseNarration As String
        ' Signed costs per vacation type from the added-vacations partial-decrease helper.
        Dim MonthlyPayrollVacationCosts As List(Of MonthlyPayrollVacationCost)
        ' Never assigned, so every UpdateVoucherDetails call here receives no value for it.
        Dim BOTCodeSourceFilter1Value As Nullable(Of Decimal)
        'get monthlyPayroll vacation partial decrease reconciliation for added vacation cost
        MonthlyPayrollVacationCosts = GetMonthlyPayrollVacationAddedPartialDecreaseReconciliationCost(MonthlyPayrollsVacation,
                                                         EmployeesVacationEntitlements,
                                                         PartialDecreases,
                                                         MonthDaysModeCode)
        'get employees with debit account yes
        Dim EmployeesWithInsurances As List(Of BOVoucherEmployeeMappingRule) = EmployeesWithRules.Where(Function(EmployeeWithRule) EmployeeWithRule.DebitAccount <> Entities.Extensions.Constants.TransactionTypeCredit_Value And
                                                                                                         EmployeeWithRule.CreditAccountNatureCode = BACreditAccountNature.Vacation).ToList
        'loop on employees
        For Each EmployeesWithInsurance In EmployeesWithInsurances

            ' save credit and debit
            Dim MonthlyPayrollVacationCost As MonthlyPayrollVacationCost = MonthlyPayrollVacationCosts.Where(Function(x) x.VacationTypeCode = EmployeesWithInsurance.MonthlyPayroll.EmployeeVacationEntitlement.VacationTypeCode).FirstOrDefault
            ' Used as returned, with no sign test and no Math.Abs, so a zero or negative cost is
            ' passed on as is. A missing cost entry for the vacation type makes this read throw.
            Cost = MonthlyPayrollVacationCost.Cost
            ' Base text reused for the debit narration after the credit line is handled.
            BaseNarration = "Vacation type: " & MonthlyPayrollVacationCost.VacationTypeName
            ' For example, "Vacation type: Annual-AP partial decrease reconciliation for added
            ' vacations".
            Narration = BaseNarration & "-AP partial decrease reconciliation for added vacations"
            'save credit Line voucher detail
            If EmployeesWithInsurance.CRAccountNumber IsNot Nothing Then
                    ' Credit-account line with the third flag False, the reverse of the increase
                    ' added-vacations routine's credit line.
                    UpdateVoucherDetails(STManager,
                                         EmployeesWithInsurance,
                                         False,
                                         True,
                                         Cost,
                                         Narration,
                                         RecordNumber,
                                         BOVoucher,
                                         MonthlyPayrollVacationCost.VacationTypeCode,
                                         BOTCodeSources,
                                         Nothing,
                                         Nothing,
                                         BOTCodeSourceFilter1Value,
                                         False)
                Else
                'insert error log
                InsertBOErrorLog(EmployeesWithInsurance.MonthlyPayroll.ClusterCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PropertyCode,
                                     EmployeesWithInsurance.MonthlyPayroll.EmployeeNumber,
                                     BOVoucher.VoucherTypeCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PayMonth,
                                     ErrorRecordNumber,
                                     Cost,
                                     Narration,
                                     BOVoucher)

                End If
                'get description of debit
                Narration = BaseNarration & "-Expense partial decrease reconciliation for added vacations"
                'save debit Line voucher detail
                If EmployeesWithInsurance.DBAccountNumber IsNot Nothing Then
                    ' Debit-account line with the third flag True. Its narration is BaseNarration
                    ' plus the Expense decrease suffix assigned just above.
                    UpdateVoucherDetails(STManager,
                                         EmployeesWithInsurance,
                                         True,
                                         False,
                                         Cost,
                                         Narration,
                                         RecordNumber,
                                         BOVoucher,
                                         MonthlyPayrollVacationCost.VacationTypeCode,
                                         BOTCodeSources,
                                         Nothing,
                                         Nothing,
                                         BOTCodeSourceFilter1Value,
                                         False)
                Else
                    'insert error log
                    InsertBOErrorLog(EmployeesWithInsurance.MonthlyPayroll.ClusterCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PropertyCode,
                                     EmployeesWithInsurance.MonthlyPayroll.EmployeeNumber,
                                     BOVoucher.VoucherTypeCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PayMonth,
                                     ErrorRecordNumber,
                                     Cost,
                                     Narration,
                                     BOVoucher)
                End If
            Next

    End Sub

    ''' <summary>
    ''' Adjustment-vacations reconciliation for PartialIncreases. Like the open-balance routines, it
    ''' chooses line direction by the sign of the cost. A positive cost writes (False, True) on the
    ''' credit-account line and (True, False) on the debit-account line. A negative cost, made
    ''' positive, writes (True, True) and (False, False). A zero cost posts nothing and logs
    ''' nothing.
    ''' </summary>
    Private Sub CreateAccrualVacationPartialIncreaseAdejustmentReconciliationDetails(ByVal STManager As Interfaces.ST.IST,
                                                                                      ByVal MonthlyPayrollsVacation As List(Of Entities.MonthlyPayrollVacation),
                                                                                      ByRef BOVoucher As Entities.BOVoucher,
                                                                                      ByVal BOTCodeSources As List(Of Entities.BOTCodeSource),
                                                                                      ByVal MonthDaysModeCode As String,
                                                                                      ByVal EmployeesVacationEntitlements As List(Of Entities.EmployeeVacationEntitlement),
                                                                                      ByVal EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule),
                                                                                      ByVal PartialIncreases As List(Of Entities.EmployeeMovement),
                                                                                      ByRef RecordNumber As Integer,
                                                                                      ByRef ErrorRecordNumber As Integer)

        'internal variables
        Dim Cost As Decimal
        ' Holds the credit narration first. A Replace then turns it into the debit narration, so
        ' the search text must equal the suffix appended in the same branch.
        Dim Narration As String
        ' Signed costs per vacation type from the adjustment partial-increase helper.
        Dim MonthlyPayrollVacationCosts As List(Of MonthlyPayrollVacationCost)
        ' Never assigned, so it is passed with no value on every line.
        Dim BOTCodeSourceFilter1Value As Nullable(Of Decimal)
        'get monthlyPayroll vacation partial increase reconciliation for adjustment vacation cost
        MonthlyPayrollVacationCosts = GetMonthlyPayrollVacationAdjustmentPartialIncreaseReconciliationCost(MonthlyPayrollsVacation,
                                                         EmployeesVacationEntitlements,
                                                         PartialIncreases,
                                                         MonthDaysModeCode)
        'get employees with debit account yes
        Dim EmployeesWithInsurances As List(Of BOVoucherEmployeeMappingRule) = EmployeesWithRules.Where(Function(EmployeeWithRule) EmployeeWithRule.DebitAccount <> Entities.Extensions.Constants.TransactionTypeCredit_Value And
                                                                                                         EmployeeWithRule.CreditAccountNatureCode = BACreditAccountNature.Vacation).ToList
        'loop on employees
        For Each EmployeesWithInsurance In EmployeesWithInsurances

            ' check if Cost > 0 save credit line and save debit line alse
            'save credit if cost<0 else save debit
            Dim MonthlyPayrollVacationCost As MonthlyPayrollVacationCost = MonthlyPayrollVacationCosts.Where(Function(x) x.VacationTypeCode = EmployeesWithInsurance.MonthlyPayroll.EmployeeVacationEntitlement.VacationTypeCode).FirstOrDefault
            ' Lookup is by vacation type alone, so rules sharing a type post the same Cost. A
            ' vacation type with no cost entry leaves this Nothing and makes the read throw.
            Cost = MonthlyPayrollVacationCost.Cost
            ' Prefix shared by both lines of this rule, for example "Vacation type: Annual".
            Narration = "Vacation type: " & MonthlyPayrollVacationCost.VacationTypeName
            ' Example: Cost 60 takes this branch. Cost -60 goes to the ElseIf and is posted as 60
            ' with the flags swapped. Cost 0 is skipped without an error log.
            If Cost > 0 Then
                'get description of credit
                Narration = Narration & "-AP partial increase reconciliation for adjustment vacations"
                'save credit Line voucher detail
                If EmployeesWithInsurance.CRAccountNumber IsNot Nothing Then
                    ' Credit-account line for a positive adjustment cost, with flags (False,
                    ' True).
                    UpdateVoucherDetails(STManager,
                                         EmployeesWithInsurance,
                                         False,
                                         True,
                                         Cost,
                                         Narration,
                                         RecordNumber,
                                         BOVoucher,
                                         MonthlyPayrollVacationCost.VacationTypeCode,
                                         BOTCodeSources,
                                         Nothing,
                                         Nothing,
                                         BOTCodeSourceFilter1Value,
                                         False)
                Else
                    'insert error log
                    InsertBOErrorLog(EmployeesWithInsurance.MonthlyPayroll.ClusterCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PropertyCode,
                                     EmployeesWithInsurance.MonthlyPayroll.EmployeeNumber,
                                     BOVoucher.VoucherTypeCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PayMonth,
                                     ErrorRecordNumber,
                                     Cost,
                                     Narration,
                                     BOVoucher)

                End If
                'get description of debit
                Narration = Narration.Replace("AP partial increase reconciliation for adjustment vacations", "Expense partial increase reconciliation for adjustment vacations")
                'save debit Line voucher detail
                If EmployeesWithInsurance.DBAccountNumber IsNot Nothing Then
                    ' Debit-account line with flags (True, False). Its narration is the credit
                    ' narration with the AP suffix replaced by the Expense suffix.
                    UpdateVoucherDetails(STManager,
                                         EmployeesWithInsurance,
                                         True,
                                         False,
                                         Cost,
                                         Narration,
                                         RecordNumber,
                                         BOVoucher,
                                         MonthlyPayrollVacationCost.VacationTypeCode,
                                         BOTCodeSources,
                                         Nothing,
                                         Nothing,
                                         BOTCodeSourceFilter1Value,
                                         False)
                Else
                    'insert error log
                    InsertBOErrorLog(EmployeesWithInsurance.MonthlyPayroll.ClusterCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PropertyCode,
                                     EmployeesWithInsurance.MonthlyPayroll.EmployeeNumber,
                                     BOVoucher.VoucherTypeCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PayMonth,
                                     ErrorRecordNumber,
                                     Cost,
                                     Narration,
                                     BOVoucher)
                End If
            ElseIf Cost < 0 Then
                'get description of credit
                Cost = Math.Abs(Cost)
                ' Cost has been made positive. The Replace below looks for exactly this suffix, so
                ' the two strings must be changed together, or the debit narration keeps the AP
                ' text.
                Narration = Narration + "-AP parital increase reconciliation for adjustment vacations"
                'save credit Line voucher detail
                If EmployeesWithInsurance.CRAccountNumber IsNot Nothing Then
                    ' Credit-account line in the negative branch, with flags (True, True), the
                    ' third flag swapped from the positive branch.
                    UpdateVoucherDetails(STManager,
                                         EmployeesWithInsurance,
                                         True,
                                         True,
                                         Cost,
                                         Narration,
                                         RecordNumber,
                                         BOVoucher,
                                         MonthlyPayrollVacationCost.VacationTypeCode,
                                         BOTCodeSources,
                                         Nothing,
                                         Nothing,
                                         BOTCodeSourceFilter1Value,
                                         False)
                Else
                    'insert error log
                    InsertBOErrorLog(EmployeesWithInsurance.MonthlyPayroll.ClusterCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PropertyCode,
                                     EmployeesWithInsurance.MonthlyPayroll.EmployeeNumber,
                                     BOVoucher.VoucherTypeCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PayMonth,
                                     ErrorRecordNumber,
                                     Cost,
                                     Narration,
                                     BOVoucher)
                End If
                'get description of debit
                Narration = Narration.Replace("AP parital increase reconciliation for adjustment vacations", "Expense partial increse reconciliation for adjustment vacations")
                'save debit Line voucher detail
                If EmployeesWithInsurance.DBAccountNumber IsNot Nothing Then
                    ' Debit-account line in the negative branch, with flags (False, False). Like
                    ' every debit side here, it is attempted even if the credit side was logged as
                    ' an error.
                    UpdateVoucherDetails(STManager,
                                         EmployeesWithInsurance,
                                         False,
                                         False,
                                         Cost,
                                         Narration,
                                         RecordNumber,
                                         BOVoucher,
                                         MonthlyPayrollVacationCost.VacationTypeCode,
                                         BOTCodeSources,
                                         Nothing,
                                         Nothing,
                                         BOTCodeSourceFilter1Value,
                                         False)
                Else
                    'insert error log
                    InsertBOErrorLog(EmployeesWithInsurance.MonthlyPayroll.ClusterCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PropertyCode,
                                     EmployeesWithInsurance.MonthlyPayroll.EmployeeNumber,
                                     BOVoucher.VoucherTypeCode,
                                     EmployeesWithInsurance.MonthlyPayroll.PayMonth,
                                     ErrorRecordNumber,
                                     Cost,
                                     Narration,
                                     BOVoucher)
                End If
            End If
        Next

    End Sub

#End Region

End Class
End Namespace
