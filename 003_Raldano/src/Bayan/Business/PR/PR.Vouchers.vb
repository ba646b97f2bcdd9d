' Turns per-employee vacation accrual costs into voucher lines. Each of the five routines gets one
' signed cost per employee, cluster and property from a Get helper. It then walks the mapping
' rules that have a credit account and lets the cost's sign choose a pair of lines posted through
' UpdateVoucherDetails. One line is the AP leg (fourth argument True), the other the Expense leg
' (fourth argument False). The two always get opposite third arguments and the same non-negative
' amount. Every routine shares the caller's BOVoucher and the ByRef RecordNumber and
' ErrorRecordNumber counters, so lines from successive routines accumulate on one voucher.
#Region " Imports "

Imports System.Data.Objects
Imports System.Transactions
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Data
Imports Raldano.Bayan.Interfaces
Imports Raldano.Bayan.Business
Imports Raldano.Bayan.Entities.Extensions.SystemViews
Imports Raldano.Bayan.Entities.Extensions

#End Region

Namespace Bayan.Business.PR

    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements Interfaces.PR.IPR

#Region "Private"

        ''' <summary>
        ''' Posts the signed cost from GetMonthlyPayrollVacationAdjustmentCost as an AP/Expense pair
        ''' for each mapped employee. It has no zero case. A Cost of 0 falls into both Else branches
        ''' and still posts two lines of amount 0, labelled as a positive adjustment. The counters
        ''' are ByRef, so any change UpdateVoucherDetails or InsertBOErrorLog makes through them
        ''' reaches the caller and the next routine it runs.
        ''' </summary>
        Private Sub CreateAccrualVacationAdjustment(STManager As Interfaces.ST.IST,
                                                     MonthlyPayrollsVacation As List(Of MonthlyPayrollVacation),
                                                      ByRef BOVoucher As BOVoucher,
                                                       BOTCodeSources As List(Of BOTCodeSource),
                                                        MonthDaysModeCode As String,
                                                         ByRef RecordNumber As Integer,
                                                          ByRef ErrorRecordNumber As Integer,
                                                           EmployeesVacationEntitlements As List(Of EmployeeVacationEntitlement),
                                                            EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule))


            ' Computed once, before the loop; each rule then looks up its own entry in this list
            ' by three keys.
            Dim MonthlyPayrollVacationAdjustments = GetMonthlyPayrollVacationAdjustmentCost(MonthlyPayrollsVacation, EmployeesVacationEntitlements, MonthDaysModeCode)

            Dim FEES As List(Of BOVoucherEmployeeMappingRule)
            ' Only rules with a credit account take part. A rule whose CRAccountNumber is Nothing
            ' gets neither a voucher line nor an error-log entry from this routine, even if it has
            ' a debit account.
            FEES = EmployeesWithRules.Where(Function(EMP) EMP.CRAccountNumber IsNot Nothing).ToList()

            For Each EMP In FEES

                ' Matching on employee, cluster and property means the same employee at two
                ' properties has two separate entries. When several entries share all three keys,
                ' only the first is posted. The result is read without a Nothing check, so every
                ' rule that passed the filter needs a match.
                Dim MonthlyPayrollVacationAdjustment = MonthlyPayrollVacationAdjustments.Where(Function(CI) _
                                                                                               CI.EmployeeNumber = EMP.MonthlyPayroll.EmployeeNumber AndAlso _
                                                                                               CI.ClusterCode = EMP.MonthlyPayroll.ClusterCode AndAlso _
                                                                                               CI.PropertyCode = EMP.MonthlyPayroll.PropertyCode).FirstOrDefault()

                ' Amount keeps its sign here. Math.Abs is applied only where the cost is negative,
                ' so each posted amount is zero or positive.
                Dim Amount = MonthlyPayrollVacationAdjustment.Cost
                Dim lineDesc As String
                Dim VacationDesc As String = "Vacation type: " & MonthlyPayrollVacationAdjustment.VacationTypeName

                ' The label runs against the sign: a cost above 0 is described as a negative
                ' adjustment, and any other cost, including 0, as a positive one.
                If MonthlyPayrollVacationAdjustment.Cost > 0 Then

                    lineDesc = VacationDesc & "-AP negative adjustment"

                Else

                    lineDesc = VacationDesc & "-AP positive adjustment"

                End If

                If EMP.CRAccountNumber IsNot Nothing Then

                    ' Worked example: Cost = -80 gives the AP leg third argument True with amount
                    ' 80, and the Expense leg below third argument False with 80. Cost = 80 swaps
                    ' both flags and keeps 80.
                    If MonthlyPayrollVacationAdjustment.Cost < 0 Then

                        'Debit =? Credit 
                        UpdateVoucherDetails(STManager, EMP, True, True, Math.Abs(Amount), lineDesc, RecordNumber, BOVoucher, MonthlyPayrollVacationAdjustment.VacationTypeCode, BOTCodeSources)
                    Else

                        'Debit =? Credit 
                        UpdateVoucherDetails(STManager, EMP, False, True, Amount, lineDesc, RecordNumber, BOVoucher, MonthlyPayrollVacationAdjustment.VacationTypeCode, BOTCodeSources)
                    End If

                Else
                    InsertBOErrorLog(EMP.MonthlyPayroll.ClusterCode, EMP.MonthlyPayroll.PropertyCode, EMP.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, EMP.MonthlyPayroll.PayMonth, ErrorRecordNumber, Math.Abs(Amount), lineDesc, BOVoucher)
                End If

                ' Uses the same sign test as the AP description, so the Expense text always
                ' mirrors the AP text for one entry.
                If MonthlyPayrollVacationAdjustment.Cost > 0 Then

                    lineDesc = VacationDesc & "-Expense negative adjustment"

                Else

                    lineDesc = VacationDesc & "-Expense positive adjustment"

                End If

                ' The Expense leg is gated on the debit account. When it is Nothing, the line is
                ' logged rather than posted, and the voucher keeps only the AP leg for that
                ' employee.
                If EMP.DBAccountNumber IsNot Nothing Then

                    ' For each sign, the third argument here is the opposite of the one given to
                    ' the AP leg above, so the two flags of a pair always differ.
                    If MonthlyPayrollVacationAdjustment.Cost < 0 Then

                        'Debit =? Credit 
                        UpdateVoucherDetails(STManager, EMP, False, False, Math.Abs(Amount), lineDesc, RecordNumber, BOVoucher, MonthlyPayrollVacationAdjustment.VacationTypeCode, BOTCodeSources)
                    Else

                        'Debit =? Credit 
                        UpdateVoucherDetails(STManager, EMP, True, False, Amount, lineDesc, RecordNumber, BOVoucher, MonthlyPayrollVacationAdjustment.VacationTypeCode, BOTCodeSources)
                    End If

                Else
                    ' Logged with the absolute amount, and "not mapped" is appended directly to
                    ' the Expense description.
                    InsertBOErrorLog(EMP.MonthlyPayroll.ClusterCode, EMP.MonthlyPayroll.PropertyCode, EMP.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, EMP.MonthlyPayroll.PayMonth, ErrorRecordNumber, Math.Abs(Amount), lineDesc & "not mapped", BOVoucher)
                End If

            Next

        End Sub

        ''' <summary>
        ''' Posts the cost from GetMonthlyPayrollVacationCostReconciliation, the only helper here
        ''' that also receives PreMonthlyPayrollVacations. A positive cost gives the AP leg True and
        ''' the Expense leg False, the reverse of the adjustment routine for the same sign. A cost
        ''' of exactly 0 matches neither branch and posts nothing.
        ''' </summary>
        Private Sub CreateAccrualVacationCostReconciliationDetails(STManager As Interfaces.ST.IST,
                                                                        MonthlyPayrollsVacation As List(Of MonthlyPayrollVacation),
                                                                            PreMonthlyPayrollVacations As List(Of MonthlyPayrollVacation),
                                                                                ByRef BOVoucher As BOVoucher,
                                                                                    BOTCodeSources As List(Of BOTCodeSource),
                                                                                        MonthDaysModeCode As String,
                                                                                           EmployeesVacationEntitlement As List(Of EmployeeVacationEntitlement),
                                                                                           EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule),
                                                                                            ByRef RecordNumber As Integer,
                                                                                                ByRef ErrorRecordNumber As Integer)

            ' Built once per call from both payroll lists plus the entitlements and
            ' MonthDaysModeCode, then searched per rule inside the loop.
            Dim MonthlyPayrollVacationCostReconciliations = GetMonthlyPayrollVacationCostReconciliation(MonthlyPayrollsVacation, PreMonthlyPayrollVacations, EmployeesVacationEntitlement, MonthDaysModeCode)

            Dim FEES As List(Of BOVoucherEmployeeMappingRule)
            ' Same credit-account filter as the adjustment routine; rules without CRAccountNumber
            ' are skipped silently.
            FEES = EmployeesWithRules.Where(Function(EMP) EMP.CRAccountNumber IsNot Nothing).ToList()

            For Each EMP In FEES

                ' Three-key lookup on employee, cluster and property; only the first match is
                ' used, and it must exist because Cost is read directly.
                Dim MonthlyPayrollVacationCostReconciliation = MonthlyPayrollVacationCostReconciliations.Where(Function(CI) _
                                                                                                           CI.EmployeeNumber = EMP.MonthlyPayroll.EmployeeNumber AndAlso _
                                                                                                           CI.ClusterCode = EMP.MonthlyPayroll.ClusterCode AndAlso _
                                                                                                           CI.PropertyCode = EMP.MonthlyPayroll.PropertyCode).FirstOrDefault()

                ' Starts signed; the negative branch replaces it with its absolute value before
                ' any line is posted.
                Dim Amount = MonthlyPayrollVacationCostReconciliation.Cost
                Dim VacationDesc As String = "Vacation type: " & MonthlyPayrollVacationCostReconciliation.VacationTypeName
                Dim lineDesc As String

                ' Positive branch example: Cost = 250 posts the AP leg with flag True and the
                ' Expense leg with flag False, both for 250.
                If MonthlyPayrollVacationCostReconciliation.Cost > 0 Then
                    lineDesc = VacationDesc & "-AP positive cost reconciliation for open balance"
                    If EMP.CRAccountNumber IsNot Nothing Then

                        'Debit =? Credit 
                        UpdateVoucherDetails(STManager, EMP, True, True, Amount, lineDesc, RecordNumber, BOVoucher, MonthlyPayrollVacationCostReconciliation.VacationTypeCode, BOTCodeSources)
                    Else
                        InsertBOErrorLog(EMP.MonthlyPayroll.ClusterCode, EMP.MonthlyPayroll.PropertyCode, EMP.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, EMP.MonthlyPayroll.PayMonth, ErrorRecordNumber, Amount, lineDesc, BOVoucher)

                    End If

                    ' The description is reassigned before the Expense leg, so each of the two
                    ' lines carries its own text.
                    lineDesc = VacationDesc & "-Expense positive cost reconciliation for open balance"

                    ' A missing debit account sends only the Expense leg to the error log; the AP
                    ' leg above has already been posted.
                    If EMP.DBAccountNumber IsNot Nothing Then

                        'Debit =? Credit 
                        UpdateVoucherDetails(STManager, EMP, False, False, Amount, lineDesc, RecordNumber, BOVoucher, MonthlyPayrollVacationCostReconciliation.VacationTypeCode, BOTCodeSources)
                    Else
                        InsertBOErrorLog(EMP.MonthlyPayroll.ClusterCode, EMP.MonthlyPayroll.PropertyCode, EMP.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, EMP.MonthlyPayroll.PayMonth, ErrorRecordNumber, Amount, lineDesc, BOVoucher)
                    End If
                ElseIf MonthlyPayrollVacationCostReconciliation.Cost < 0 Then

                    ' Example: Cost = -40 gives Amount 40, with AP flag False and Expense flag
                    ' True, the mirror image of the positive branch.
                    Amount = Math.Abs(MonthlyPayrollVacationCostReconciliation.Cost)

                    lineDesc = VacationDesc & "-AP negative cost reconciliation for open balance"

                    If EMP.CRAccountNumber IsNot Nothing Then

                        'Debit =? Credit 
                        UpdateVoucherDetails(STManager, EMP, False, True, Amount, lineDesc, RecordNumber, BOVoucher, MonthlyPayrollVacationCostReconciliation.VacationTypeCode, BOTCodeSources)
                    Else
                        InsertBOErrorLog(EMP.MonthlyPayroll.ClusterCode, EMP.MonthlyPayroll.PropertyCode, EMP.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, EMP.MonthlyPayroll.PayMonth, ErrorRecordNumber, Amount, lineDesc, BOVoucher)
                    End If

                    ' The Expense text changes with the sign here as well, so the voucher line
                    ' shows the sign even though its amount is positive.
                    lineDesc = VacationDesc & "-Expense negative cost reconciliation for open balance"

                    ' Gated on the debit account. When it is Nothing, the positive amount is
                    ' logged against the employee's pay month instead.
                    If EMP.DBAccountNumber IsNot Nothing Then

                        'Debit =? Credit 
                        UpdateVoucherDetails(STManager, EMP, True, False, Amount, lineDesc, RecordNumber, BOVoucher, MonthlyPayrollVacationCostReconciliation.VacationTypeCode, BOTCodeSources)
                    Else
                        InsertBOErrorLog(EMP.MonthlyPayroll.ClusterCode, EMP.MonthlyPayroll.PropertyCode, EMP.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, EMP.MonthlyPayroll.PayMonth, ErrorRecordNumber, Amount, lineDesc, BOVoucher)
                    End If
                End If
            Next

        End Sub

        ''' <summary>
        ''' Same pattern as the open-balance reconciliation, with costs from
        ''' GetMonthlyPayrollVacationTakenCostReconciliation, which is given only the current
        ''' payroll list. A positive cost posts AP True and Expense False, a negative one the
        ''' reverse at its absolute value, and 0 posts nothing.
        ''' </summary>
        Private Sub CreateAccrualVacationTakenCostReconciliationDetails(STManager As Interfaces.ST.IST,
                                                                           MonthlyPayrollsVacation As List(Of MonthlyPayrollVacation),
                                                                                ByRef BOVOucher As BOVoucher,
                                                                                     BOTCodeSources As List(Of BOTCodeSource),
                                                                                        MonthDaysModeCode As String,
                                                                                         EmployeesVacationEntitlements As List(Of EmployeeVacationEntitlement),
                                                                                           EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule),
                                                                                            ByRef RecordNumber As Integer,
                                                                                               ByRef ErrorRecordNumber As Integer)

            ' The parameter is spelled BOVOucher in this routine, but it is the same ByRef voucher
            ' that the other routines write to.
            Dim MonthlyPayrollVacationTakenCostReconciliations = GetMonthlyPayrollVacationTakenCostReconciliation(MonthlyPayrollsVacation, EmployeesVacationEntitlements, MonthDaysModeCode)
            Dim FEES As List(Of BOVoucherEmployeeMappingRule)
            ' Only rules with a credit account are visited, so a rule lacking CRAccountNumber
            ' produces no line and no log here.
            FEES = EmployeesWithRules.Where(Function(EMP) EMP.CRAccountNumber IsNot Nothing).ToList()

            For Each EMP In FEES

                ' Uses the first entry matching all three keys; the code reads Cost without a
                ' Nothing check.
                Dim MonthlyPayrollVacationTakenCostReconciliation = MonthlyPayrollVacationTakenCostReconciliations.Where(Function(CI) _
                                                                                                                 CI.EmployeeNumber = EMP.MonthlyPayroll.EmployeeNumber AndAlso _
                                                                                                                 CI.ClusterCode = EMP.MonthlyPayroll.ClusterCode AndAlso _
                                                                                                                 CI.PropertyCode = EMP.MonthlyPayroll.PropertyCode).FirstOrDefault()

                Dim Amount = MonthlyPayrollVacationTakenCostReconciliation.Cost
                Dim VacationDesc As String = "Vacation type: " & MonthlyPayrollVacationTakenCostReconciliation.VacationTypeName
                Dim lineDesc As String

                ' Worked example: Cost = 120 posts AP with flag True and Expense with flag False,
                ' both for 120, and both described as taken-vacation reconciliation.
                If MonthlyPayrollVacationTakenCostReconciliation.Cost > 0 Then
                    lineDesc = VacationDesc & "-AP positive cost reconciliation for taken vacations"
                    If EMP.CRAccountNumber IsNot Nothing Then

                        'Debit =? Credit 
                        UpdateVoucherDetails(STManager, EMP, True, True, Amount, lineDesc, RecordNumber, BOVOucher, MonthlyPayrollVacationTakenCostReconciliation.VacationTypeCode, BOTCodeSources)
                    Else
                        InsertBOErrorLog(EMP.MonthlyPayroll.ClusterCode, EMP.MonthlyPayroll.PropertyCode, EMP.MonthlyPayroll.EmployeeNumber, BOVOucher.VoucherTypeCode, EMP.MonthlyPayroll.PayMonth, ErrorRecordNumber, Amount, lineDesc, BOVOucher)
                    End If

                    lineDesc = VacationDesc & "-Expense positive cost reconciliation for taken vacations"

                    ' If DBAccountNumber is Nothing, the Expense leg is logged and only the AP leg
                    ' reaches the voucher.
                    If EMP.DBAccountNumber IsNot Nothing Then

                        'Debit =? Credit 
                        UpdateVoucherDetails(STManager, EMP, False, False, Amount, lineDesc, RecordNumber, BOVOucher, MonthlyPayrollVacationTakenCostReconciliation.VacationTypeCode, BOTCodeSources)
                    Else
                        InsertBOErrorLog(EMP.MonthlyPayroll.ClusterCode, EMP.MonthlyPayroll.PropertyCode, EMP.MonthlyPayroll.EmployeeNumber, BOVOucher.VoucherTypeCode, EMP.MonthlyPayroll.PayMonth, ErrorRecordNumber, Amount, lineDesc, BOVOucher)
                    End If
                ElseIf MonthlyPayrollVacationTakenCostReconciliation.Cost < 0 Then

                    ' Cost = -120 becomes Amount 120 here, so both legs in this branch carry a
                    ' positive amount and the sign is expressed only by the flags.
                    Amount = Math.Abs(MonthlyPayrollVacationTakenCostReconciliation.Cost)

                    lineDesc = VacationDesc & "-AP negative cost reconciliation for taken vacations"

                    If EMP.CRAccountNumber IsNot Nothing Then

                        'Debit =? Credit 
                        UpdateVoucherDetails(STManager, EMP, False, True, Amount, lineDesc, RecordNumber, BOVOucher, MonthlyPayrollVacationTakenCostReconciliation.VacationTypeCode, BOTCodeSources)
                    Else
                        InsertBOErrorLog(EMP.MonthlyPayroll.ClusterCode, EMP.MonthlyPayroll.PropertyCode, EMP.MonthlyPayroll.EmployeeNumber, BOVOucher.VoucherTypeCode, EMP.MonthlyPayroll.PayMonth, ErrorRecordNumber, Amount, lineDesc, BOVOucher)
                    End If

                    lineDesc = VacationDesc & "-Expense negative cost reconciliation for taken vacations"

                    ' The flags are opposite to the positive branch: the Expense leg gets True
                    ' here and False there.
                    If EMP.DBAccountNumber IsNot Nothing Then

                        'Debit =? Credit 
                        UpdateVoucherDetails(STManager, EMP, True, False, Amount, lineDesc, RecordNumber, BOVOucher, MonthlyPayrollVacationTakenCostReconciliation.VacationTypeCode, BOTCodeSources)
                    Else
                        InsertBOErrorLog(EMP.MonthlyPayroll.ClusterCode, EMP.MonthlyPayroll.PropertyCode, EMP.MonthlyPayroll.EmployeeNumber, BOVOucher.VoucherTypeCode, EMP.MonthlyPayroll.PayMonth, ErrorRecordNumber, Amount, lineDesc, BOVOucher)
                    End If
                End If
            Next

        End Sub

        ''' <summary>
        ''' Posts the cost from GetMonthlyPayrollVacationOpenBalanceIncreaseReconciliationCost,
        ''' which is given the increase movements, the payroll month's dates and the
        ''' ApplyMidMonthSalaryIncrease switch. The flags follow the other reconciliation routines:
        ''' a positive cost gives AP True and Expense False, and a negative cost the reverse at its
        ''' absolute value. A cost of 0 posts nothing.
        ''' </summary>
        Private Sub CreateAccrualVacationIncreaseReconciliationDetails(STManager As Interfaces.ST.IST,
                                                                            Clustercode As String,
                                                                                PropertyCode As String,
                                                                                     MonthlyPayrollsVacation As List(Of MonthlyPayrollVacation),
                                                                                            ByRef BOVoucher As BOVoucher,
                                                                                                    BOTCodeSources As List(Of BOTCodeSource),
                                                                                                        MonthDaysModeCode As String,
                                                                                                            PayrollMonth As PayrollMonth,
                                                                                                        EmployeesVacationEntitlements As List(Of EmployeeVacationEntitlement),
                                                                                                    EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule),
                                                                                                IncreasesMovments As List(Of EmployeeMovement),
                                                                                             ByRef RecordNumber As Integer,
                                                                                        ByRef ErrorRecordNumber As Integer,
                                                                                ApplyMidMonthSalaryIncrease As Boolean)

            ' PayrollMonth is dereferenced for both FirstDate and LastDate, so it must be set. The
            ' switch and the movements are passed to the helper unchanged.
            Dim MonthlyPayrollVacationIncreaseReconciliations = GetMonthlyPayrollVacationOpenBalanceIncreaseReconciliationCost(MonthlyPayrollsVacation, EmployeesVacationEntitlements, IncreasesMovments, MonthDaysModeCode, PayrollMonth.FirstDate, PayrollMonth.LastDate, ApplyMidMonthSalaryIncrease)

            Dim FEES As List(Of BOVoucherEmployeeMappingRule)
            ' Rules without a credit account are dropped before the loop, exactly as in the other
            ' routines.
            FEES = EmployeesWithRules.Where(Function(EMP) EMP.CRAccountNumber IsNot Nothing).ToList()

            For Each EMP In FEES

                ' Only the first entry matching employee, cluster and property is posted for each
                ' rule.
                Dim MonthlyPayrollVacationIncreaseReconciliation = MonthlyPayrollVacationIncreaseReconciliations.Where(Function(CI) _
                                                                                                                 CI.EmployeeNumber = EMP.MonthlyPayroll.EmployeeNumber AndAlso _
                                                                                                                 CI.ClusterCode = EMP.MonthlyPayroll.ClusterCode AndAlso _
                                                                                                                 CI.PropertyCode = EMP.MonthlyPayroll.PropertyCode).FirstOrDefault()

                Dim VacationDesc As String = "Vacation type: " & MonthlyPayrollVacationIncreaseReconciliation.VacationTypeName
                Dim Amount = MonthlyPayrollVacationIncreaseReconciliation.Cost
                Dim lineDesc As String

                ' Example: Cost = 60 posts AP True for 60 and Expense False for 60.
                If MonthlyPayrollVacationIncreaseReconciliation.Cost > 0 Then

                    lineDesc = VacationDesc & "-AP Increase reconciliation"

                    If EMP.CRAccountNumber IsNot Nothing Then

                        'Debit =? Credit 
                        UpdateVoucherDetails(STManager, EMP, True, True, Amount, lineDesc, RecordNumber, BOVoucher, MonthlyPayrollVacationIncreaseReconciliation.VacationTypeCode, BOTCodeSources)
                    Else
                        InsertBOErrorLog(EMP.MonthlyPayroll.ClusterCode, EMP.MonthlyPayroll.PropertyCode, EMP.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, EMP.MonthlyPayroll.PayMonth, ErrorRecordNumber, Amount, lineDesc, BOVoucher)
                    End If

                    lineDesc = VacationDesc & "-Expense increase reconciliation"

                    ' A missing debit account logs the Expense leg with its amount instead of
                    ' posting it.
                    If EMP.DBAccountNumber IsNot Nothing Then

                        'Debit =? Credit 
                        UpdateVoucherDetails(STManager, EMP, False, False, Amount, lineDesc, RecordNumber, BOVoucher, MonthlyPayrollVacationIncreaseReconciliation.VacationTypeCode, BOTCodeSources)
                    Else
                        InsertBOErrorLog(EMP.MonthlyPayroll.ClusterCode, EMP.MonthlyPayroll.PropertyCode, EMP.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, EMP.MonthlyPayroll.PayMonth, ErrorRecordNumber, Amount, lineDesc, BOVoucher)
                    End If
                ElseIf MonthlyPayrollVacationIncreaseReconciliation.Cost < 0 Then

                    ' Cost = -60 becomes Amount 60; the flags below are swapped relative to the
                    ' positive branch.
                    Amount = Math.Abs(MonthlyPayrollVacationIncreaseReconciliation.Cost)

                    ' The negative branch reuses the increase-reconciliation texts, so the
                    ' description does not show the sign; only the third argument does.
                    lineDesc = VacationDesc & "-AP increase reconciliation"

                    If EMP.CRAccountNumber IsNot Nothing Then

                        'Debit =? Credit 
                        UpdateVoucherDetails(STManager, EMP, False, True, Amount, lineDesc, RecordNumber, BOVoucher, MonthlyPayrollVacationIncreaseReconciliation.VacationTypeCode, BOTCodeSources)
                    Else
                        InsertBOErrorLog(EMP.MonthlyPayroll.ClusterCode, EMP.MonthlyPayroll.PropertyCode, EMP.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, EMP.MonthlyPayroll.PayMonth, ErrorRecordNumber, Amount, lineDesc, BOVoucher)
                    End If

                    lineDesc = VacationDesc & "-Expense increase reconciliation"

                    ' The Expense leg gets True here, opposite to the False given to the AP leg
                    ' just above.
                    If EMP.DBAccountNumber IsNot Nothing Then

                        'Debit =? Credit 
                        UpdateVoucherDetails(STManager, EMP, True, False, Amount, lineDesc, RecordNumber, BOVoucher, MonthlyPayrollVacationIncreaseReconciliation.VacationTypeCode, BOTCodeSources)
                    Else
                        InsertBOErrorLog(EMP.MonthlyPayroll.ClusterCode, EMP.MonthlyPayroll.PropertyCode, EMP.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, EMP.MonthlyPayroll.PayMonth, ErrorRecordNumber, Amount, lineDesc, BOVoucher)
                    End If
                End If

            Next
        End Sub

        ''' <summary>
        ''' Decrease counterpart of the increase routine, fed the Decreases movements. Its flag
        ''' mapping is reversed: a positive cost posts AP False and Expense True, and a negative
        ''' cost posts AP True and Expense False at its absolute value. That matches the adjustment
        ''' routine rather than the other reconciliations. A cost of 0 posts nothing.
        ''' </summary>
        Private Sub CreateAccrualVacationDecreaseReconciliationDetails(STManager As Interfaces.ST.IST,
                                                                        Clustercode As String,
                                                                            PropertyCode As String,
                                                                                MonthlyPayrollsVacation As List(Of MonthlyPayrollVacation),
                                                                                    ByRef BOVoucher As BOVoucher,
                                                                                        BOTCodeSources As List(Of BOTCodeSource),
                                                                                            MonthDaysModeCode As String,
                                                                                                PayrollMonth As PayrollMonth,
                                                                                                    EmployeesVacationEntitlements As List(Of EmployeeVacationEntitlement),
                                                                                                        EmployeesWithRules As List(Of BOVoucherEmployeeMappingRule),
                                                                                                            Decreases As List(Of EmployeeMovement),
                                                                                                                 ByRef RecordNumber As Integer,
                                                                                                                    ByRef ErrorRecordNumber As Integer,
                                                                                                ApplyMidMonthSalaryIncrease As Boolean)

            ' Takes the same month dates and mid-month switch as the increase routine, but passes
            ' Decreases as the movement list.
            Dim MonthlyPayrollVacationDecreaseReconciliations = GetMonthlyPayrollVacationOpenBalanceDecreaseReconciliationCost(MonthlyPayrollsVacation, EmployeesVacationEntitlements, Decreases, MonthDaysModeCode, PayrollMonth.FirstDate, PayrollMonth.LastDate, ApplyMidMonthSalaryIncrease)

            Dim FEES As List(Of BOVoucherEmployeeMappingRule)
            ' Only rules with CRAccountNumber set are processed; others contribute nothing to the
            ' voucher or the error log.
            FEES = EmployeesWithRules.Where(Function(EMP) EMP.CRAccountNumber IsNot Nothing).ToList()

            For Each EMP In FEES

                ' First match on all three keys wins; it is used without a Nothing check.
                Dim MonthlyPayrollVacationDecreaseReconciliation = MonthlyPayrollVacationDecreaseReconciliations.Where(Function(CI) _
                                                                                                                     CI.EmployeeNumber = EMP.MonthlyPayroll.EmployeeNumber AndAlso _
                                                                                                                     CI.ClusterCode = EMP.MonthlyPayroll.ClusterCode AndAlso _
                                                                                                                     CI.PropertyCode = EMP.MonthlyPayroll.PropertyCode).FirstOrDefault()

                Dim Amount = MonthlyPayrollVacationDecreaseReconciliation.Cost
                Dim VacationDesc As String = "Vacation type: " & MonthlyPayrollVacationDecreaseReconciliation.VacationTypeName
                Dim lineDesc As String

                ' Example: Cost = 90 posts AP with flag False and Expense with flag True, both for
                ' 90, the opposite of a positive increase reconciliation.
                If MonthlyPayrollVacationDecreaseReconciliation.Cost > 0 Then

                    lineDesc = VacationDesc & "-AP decrease reconciliation"

                    If EMP.CRAccountNumber IsNot Nothing Then

                        'Debit =? Credit 
                        UpdateVoucherDetails(STManager, EMP, False, True, Amount, lineDesc, RecordNumber, BOVoucher, MonthlyPayrollVacationDecreaseReconciliation.VacationTypeCode, BOTCodeSources)
                    Else
                        InsertBOErrorLog(EMP.MonthlyPayroll.ClusterCode, EMP.MonthlyPayroll.PropertyCode, EMP.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, EMP.MonthlyPayroll.PayMonth, ErrorRecordNumber, Amount, lineDesc, BOVoucher)

                    End If

                    lineDesc = VacationDesc & "-Expense decrease reconciliation"

                    ' If DBAccountNumber is Nothing, the Expense leg is logged and the AP leg
                    ' already posted stays on the voucher alone.
                    If EMP.DBAccountNumber IsNot Nothing Then

                        'Debit =? Credit 
                        UpdateVoucherDetails(STManager, EMP, True, False, Amount, lineDesc, RecordNumber, BOVoucher, MonthlyPayrollVacationDecreaseReconciliation.VacationTypeCode, BOTCodeSources)
                    Else
                        InsertBOErrorLog(EMP.MonthlyPayroll.ClusterCode, EMP.MonthlyPayroll.PropertyCode, EMP.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, EMP.MonthlyPayroll.PayMonth, ErrorRecordNumber, Amount, lineDesc, BOVoucher)

                    End If
                ElseIf MonthlyPayrollVacationDecreaseReconciliation.Cost < 0 Then

                    ' Cost = -90 becomes Amount 90, posted with AP True and Expense False.
                    Amount = Math.Abs(MonthlyPayrollVacationDecreaseReconciliation.Cost)

                    ' Both sign branches use the same decrease-reconciliation texts, so the sign
                    ' is visible only in the flags.
                    lineDesc = VacationDesc & "-AP decrease reconciliation"

                    If EMP.CRAccountNumber IsNot Nothing Then

                        'Debit =? Credit 
                        UpdateVoucherDetails(STManager, EMP, True, True, Amount, lineDesc, RecordNumber, BOVoucher, MonthlyPayrollVacationDecreaseReconciliation.VacationTypeCode, BOTCodeSources)
                    Else
                        InsertBOErrorLog(EMP.MonthlyPayroll.ClusterCode, EMP.MonthlyPayroll.PropertyCode, EMP.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, EMP.MonthlyPayroll.PayMonth, ErrorRecordNumber, Amount, lineDesc, BOVoucher)

                    End If

                    lineDesc = VacationDesc & "-Expense decrease reconciliation"

                    ' The Expense flag is False here, the opposite of the True given to the AP leg
                    ' above, which keeps the pair's flags different.
                    If EMP.DBAccountNumber IsNot Nothing Then

                        'Debit =? Credit 
                        UpdateVoucherDetails(STManager, EMP, False, False, Amount, lineDesc, RecordNumber, BOVoucher, MonthlyPayrollVacationDecreaseReconciliation.VacationTypeCode, BOTCodeSources)
                    Else
                        InsertBOErrorLog(EMP.MonthlyPayroll.ClusterCode, EMP.MonthlyPayroll.PropertyCode, EMP.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, EMP.MonthlyPayroll.PayMonth, ErrorRecordNumber, Amount, lineDesc, BOVoucher)

                    End If

                End If
            Next

        End Sub

#End Region

    End Class

End Namespace
