' Runs the vacation and ticket steps of payroll on the PR business manager. Positive accrual
' payments become allowance lines and negative ones become deduction lines, each with an
' offsetting "R" vacation entry. Vacation balances are zeroed per vacation type, and computed
' payroll fields and zero-amount lines are reset or removed. Monthly ticket accruals are rebuilt,
' and credited ticket costs are added to an allowance. Most steps pass False to the calls inside
' them and finish with one SaveChanges(Commit). Those steps wrap any failure in a
' PayrollCalculationException keyed by a lexicon entry named after the method.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Constants
Imports Raldano.Daltedex.Entities.Extensions.Views.HR
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Sheets
Imports Raldano.Daltedex.Interfaces.PR
Imports System.Linq.Expressions

Namespace Daltedex.Business.PR

    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

#Region "Payroll Vacation Functions"


        ''' <summary>
        ''' Calculates the Paid Vacations Amounts
        ''' </summary>
        ''' <param name="Employee"></param>
        ''' <param name="PayrollMonth"></param>
        ''' <param name="EmployeeMonthlyPayroll"></param>
        ''' <param name="AccrualPaymentsList">accrual payments list calculated prior to the vacation proration calculations</param>
        ''' <param name="Commit"></param>
        ''' <remarks></remarks>
        Public Sub CalculatePaidVacationsAmount(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal EmployeeMonthlyPayroll As Entities.MonthlyPayroll, ByVal AccrualPaymentsList As List(Of AccuralPayment), ByVal Commit As Boolean) Implements IPR.CalculatePaidVacationsAmount
            ' Every failure in the loop or the save is caught below, including a null vacation
            ' type returned by setup, which fails on the property access.
            Try
                ' Each accrual payment is handled on its own, and an empty list leads straight to
                ' the save. Only payments with a positive amount are used here; negative ones are
                ' handled by CalculateDeductedVacationsAmount, and zero amounts by neither method.
                For Each accrualPayment As AccuralPayment In AccrualPaymentsList
                    'Get vacation type information from setup
                    Dim setupVacationType As VacationType = GetST().GetVacationType(accrualPayment.ClusterCode, accrualPayment.PropertyCode, accrualPayment.VacationTypeCode)

                    'Get Allowance Codes from Vacation Type
                    Dim paymentAllowanceCode As String = setupVacationType.PaymentAllowanceCode

                    ' Both conditions must hold; a vacation type without a payment allowance code
                    ' adds nothing, even for a positive amount. Example: Amount 500 and PaidDays
                    ' 10 add 500 to the allowance for 10 days, and insert a vacation entry of -10
                    ' days.
                    If accrualPayment.Amount > 0 AndAlso paymentAllowanceCode IsNot Nothing Then
                        'Update Payroll Monthly Balance
                        UpdateEmployeeMonthlyPayrollAllowance(Employee, EmployeeMonthlyPayroll, PayrollMonth.PayMonth, PayrollMonth.PayMonth, paymentAllowanceCode, Nothing, accrualPayment.Amount, 0, accrualPayment.PaidDays, False)

                        'Update Vacation Balance
                        Dim EmployeeTerminationZeroingVacation As New EmployeeVacation With
                                                        {
                            .ClusterCode = accrualPayment.ClusterCode,
                            .PropertyCode = accrualPayment.PropertyCode,
                            .EmployeeNumber = accrualPayment.EmployeeNumber,
                            .AdjustmentFlag = "R",
                            .StartDate = PayrollMonth.EndDate,
                            .EndDate = Nothing,
                            .VacationDays = -accrualPayment.PaidDays,
                            .Credit = False,
                            .VacationTypeCode = accrualPayment.VacationTypeCode,
                            .VacationDescription = New AnonymousTypes.SystemLexicon("Termination payment balance").LexiconValue,
                            .AddedBySystem = True,
                            .Posted = False,
                            .PayMonth = PayrollMonth.PayMonth
                        }
                        ' The entry is dated at the end of the payroll month and tagged with
                        ' PayMonth. It negates PaidDays so the paid days leave the employee's
                        ' vacation balance.
                        GetHR().InsertEmployeeVacation(Employee, EmployeeTerminationZeroingVacation, Nothing, False, False, False)
                    End If
                Next
                ' The allowance update and the insert above were given False, so this single call
                ' persists the whole batch according to Commit.
                SaveChanges(Commit)
            Catch ex As Exception
                ' Only message text goes into the new exception: the inner exception's message
                ' when one exists, otherwise the caught exception's own message.
                Throw New Entities.Extensions.PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculatePaidVacationsAmount").LexiconValue, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Calculates the Deducted Vacations Amounts
        ''' </summary>
        ''' <param name="Employee">emploeyee entity</param>
        ''' <param name="PayrollMonth">payroll month entity</param>
        ''' <param name="EmployeeMonthlyPayroll">employee monthly payroll</param>
        ''' <param name="AccrualPaymentsList">accrual payments list calculated prior to the vacation proration calculations</param>
        ''' <param name="Commit"></param>
        ''' <remarks></remarks>
        Public Sub CalculateDeductedVacationsAmount(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal EmployeeMonthlyPayroll As Entities.MonthlyPayroll, ByVal AccrualPaymentsList As List(Of AccuralPayment), ByVal Commit As Boolean) Implements IPR.CalculateDeductedVacationsAmount
            ' Every failure in the loop or the save is caught below and rethrown under this
            ' method's lexicon name.
            Try
                ' This mirrors CalculatePaidVacationsAmount but uses only payments with a negative
                ' amount.
                For Each accrualPayment As AccuralPayment In AccrualPaymentsList
                    'Get vacation type information from setup
                    Dim setupVacationType As VacationType = GetST().GetVacationType(accrualPayment.ClusterCode, accrualPayment.PropertyCode, accrualPayment.VacationTypeCode)

                    'Get deduction code from Vacation Type
                    Dim VacationDeduction As String = setupVacationType.DeductionCode

                    ' A vacation type with no deduction code is skipped, even for a negative
                    ' amount.
                    If accrualPayment.Amount < 0 AndAlso VacationDeduction IsNot Nothing Then
                        ' The deduction is posted as a positive number. Example: Amount -300 gives
                        ' a deduction of 300.
                        Dim DeductedAmount As Decimal = -accrualPayment.Amount

                        'Update Payroll Monthly Balance
                        UpdateEmployeeMonthlyPayrollDeduction(Employee, EmployeeMonthlyPayroll, PayrollMonth.PayMonth, PayrollMonth.PayMonth, VacationDeduction, DeductedAmount, 0, 0, accrualPayment.PaidDays, False)

                        'Update Vacation Balance
                        Dim EmployeeTerminationZeroingVacation As New EmployeeVacation With
                                                        {
                            .ClusterCode = accrualPayment.ClusterCode,
                            .PropertyCode = accrualPayment.PropertyCode,
                            .EmployeeNumber = accrualPayment.EmployeeNumber,
                            .AdjustmentFlag = "R",
                            .StartDate = PayrollMonth.EndDate,
                            .EndDate = Nothing,
                            .VacationDays = accrualPayment.PaidDays,
                            .Credit = False,
                            .VacationTypeCode = accrualPayment.VacationTypeCode,
                            .VacationDescription = Nothing,
                            .AddedBySystem = True,
                            .Posted = False,
                            .PayMonth = PayrollMonth.PayMonth
                        }
                        ' Unlike the paid case, VacationDays takes PaidDays with its sign
                        ' unchanged and has no description. The flag "R", the credit value and the
                        ' dating at month end are the same.
                        GetHR().InsertEmployeeVacation(Employee, EmployeeTerminationZeroingVacation, Nothing, False, False, False)
                    End If
                Next
                ' The deduction update and the insert were given False, so the save is made here
                ' according to Commit.
                SaveChanges(Commit)
            Catch ex As Exception
                ' The error is rethrown with the inner message when one exists, otherwise with the
                ' caught exception's message.
                Throw New Entities.Extensions.PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateDeductedVacationsAmount").LexiconValue, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Clear Employee's Vacation Balances
        ''' </summary>
        ''' <param name="Employee"></param>
        ''' <param name="PayrollMonth"></param>
        ''' <param name="Commit"></param>
        ''' <remarks></remarks>
        Public Sub ClearEmployeeVacationBalances(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean) Implements IPR.ClearEmployeeVacationBalances
            ' Balances are summed per ClusterCode, PropertyCode, EmployeeNumber and
            ' VacationTypeCode. A vacation type is therefore zeroed separately in each cluster and
            ' property where the employee has entries.
            Try
                'Get employee balances grouped by company, property, employee, vacation type
                Dim EmployeeVacationGroupedBalances = Employee.EmployeeVacations.GroupBy(Function(EmployeeVacationGroup) New With
                        {Key EmployeeVacationGroup.ClusterCode,
                        Key EmployeeVacationGroup.PropertyCode,
                        Key EmployeeVacationGroup.EmployeeNumber,
                        Key EmployeeVacationGroup.VacationTypeCode},
                        Function(EmployeeID, EmployeeVacationgroup) New With {
                        Key .ClusterCode = EmployeeID.ClusterCode,
                        Key .PropertyCode = EmployeeID.PropertyCode,
                        Key .EmployeeNumber = EmployeeID.EmployeeNumber,
                        Key .VacationTypeCode = EmployeeID.VacationTypeCode,
                        Key .CloseBalance = EmployeeVacationgroup.Sum(Function(EmployeeVacationBalance) EmployeeVacationBalance.VacationDays)
                        })

                ' A fresh EmployeeVacation is created on each pass, so each group inserts its own
                ' object, and groups whose sum is zero insert nothing.
                Dim EmployeeTerminationZeroingVacation As EmployeeVacation
                ' GroupBy reads the whole EmployeeVacations collection when this loop starts.
                ' Entries inserted inside the loop are therefore not counted in any balance.
                ' Example: entries 10 and -3 give CloseBalance 7. That yields an entry of -7 days,
                ' flag "H", Credit True; a balance of -4 gives Credit False.
                For Each EmployeeGrouped In EmployeeVacationGroupedBalances
                    'First Create zeroing adj vacation
                    EmployeeTerminationZeroingVacation = New EmployeeVacation With
                    {
                        .ClusterCode = EmployeeGrouped.ClusterCode,
                        .PropertyCode = EmployeeGrouped.PropertyCode,
                        .EmployeeNumber = EmployeeGrouped.EmployeeNumber,
                        .AdjustmentFlag = "H",
                        .StartDate = PayrollMonth.EndDate,
                        .EndDate = Nothing,
                        .VacationDays = -EmployeeGrouped.CloseBalance,
                        .Credit = If(EmployeeGrouped.CloseBalance >= 0, True, False),
                        .VacationTypeCode = EmployeeGrouped.VacationTypeCode,
                        .VacationDescription = New AnonymousTypes.SystemLexicon("ZeroingBalance").LexiconValue,
                        .AddedBySystem = True,
                        .Posted = False,
                        .PayMonth = PayrollMonth.PayMonth
                    }
                    'Insert in case of closing balance is not zero
                    If EmployeeTerminationZeroingVacation.VacationDays <> 0 Then GetHR().InsertEmployeeVacation(Employee, EmployeeTerminationZeroingVacation, Nothing, False, False, False)
                Next
                ' All zeroing entries were inserted with False, so they are persisted together
                ' here according to Commit.
                SaveChanges(Commit)
            Catch ex As Exception
                ' A failure in grouping, inserting or saving is rethrown under this method's
                ' lexicon name.
                Throw New Entities.Extensions.PayrollCalculationException(New AnonymousTypes.SystemLexicon("ClearEmployeeVacationBalances").LexiconValue, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try
        End Sub

#End Region


        ''' <summary>
        ''' Delete MonthlyPayrollAllowance with zero amount for each employee=>(Allowance Code) in the currnet payment month
        ''' </summary>
        ''' <param name="PayrollMonth">the payroll month entity</param>
        ''' <param name="Commit">the commit status </param>
        ''' <remarks></remarks>
        Private Sub DeleteZeroMonthlyPayrollAllowances(ByVal PayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean)
            ' Failures in the filter, the removals or the save are rethrown below as a
            ' PayrollCalculationException.
            Try
                ' Only an Amount of exactly zero matches, so a line of 0.01 stays. ToList takes a
                ' snapshot so the collection can be changed in the loop below.
                Dim ZeroMonthlyPayrollAllowances As List(Of MonthlyPayrollAllowance) = PayrollMonth.MonthlyPayrollAllowances.Where(Function(MonthlyPayrollAllowance) MonthlyPayrollAllowance.Amount = 0).ToList
                ' Each snapshot item is removed from the PayrollMonth collection one by one; an
                ' empty snapshot leads straight to the save.
                For Each ZeroMonthlyPayrollAllowance As MonthlyPayrollAllowance In ZeroMonthlyPayrollAllowances
                    'Remove MonthlyPayrollAllowance from Employee.MonthlyPayrollAllowance collection
                    PayrollMonth.MonthlyPayrollAllowances.Remove(ZeroMonthlyPayrollAllowance)
                Next

                ' The removals are persisted according to Commit.
                SaveChanges(Commit)
            Catch ex As Exception
                ' The error is rethrown under this method's lexicon name with the inner or the
                ' outer message.
                Throw New Entities.Extensions.PayrollCalculationException(New AnonymousTypes.SystemLexicon("DeleteZeroMonthlyPayrollAllowances").LexiconValue, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try
        End Sub

        ''' <summary>
        '''  Delete MonthlyPayrollDeduction with zero amount for each employee=>(Allowance Code) in the currnet payment month
        ''' </summary>
        ''' <param name="PayrollMonth">the payroll month entity</param>
        ''' <param name="Commit"></param>
        ''' <remarks></remarks>
        Private Sub DeleteZeroMonthlyPayrollDeductions(ByVal PayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean)
            ' This is the deduction counterpart of DeleteZeroMonthlyPayrollAllowances, with the
            ' same snapshot-then-remove pattern.
            Try
                ' Exact-zero deduction lines are listed first; the list must be built before the
                ' loop removes items from the collection.
                Dim ZeroMonthlyPayrollDeductions = PayrollMonth.MonthlyPayrollDeductions.Where(Function(MonthlyPayrollDeduction) MonthlyPayrollDeduction.Amount = 0).ToList
                ' Removing from the snapshot's source is allowed here because the loop enumerates
                ' the separate list.
                For Each ZeroMonthlyPayrollDeduction As MonthlyPayrollDeduction In ZeroMonthlyPayrollDeductions
                    'Remove MonthlyPayrollDeduction from Employee.MonthlyPayrollDeduction collection
                    PayrollMonth.MonthlyPayrollDeductions.Remove(ZeroMonthlyPayrollDeduction)
                Next

                ' The removals are persisted according to Commit.
                SaveChanges(Commit)
            Catch ex As Exception
                ' The error is rethrown under this method's lexicon name with the inner or the
                ' outer message.
                Throw New Entities.Extensions.PayrollCalculationException(New AnonymousTypes.SystemLexicon("DeleteZeroMonthlyPayrollDeductions").LexiconValue, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try
        End Sub
        ''' <summary>
        ''' Clear Employee Monthly Payroll Calculated Data
        ''' </summary>
        ''' <param name="EmployeeMonthlyPayroll">EmployeeMonthlyPayroll</param>
        ''' <param name="Commit">commit flag</param>
        ''' <remarks></remarks>
        Private Sub ClearEmployeeMonthlyPayrollCalculatedData(ByVal EmployeeMonthlyPayroll As MonthlyPayroll, ByVal Commit As Boolean)
            ' Failures while resetting or updating are rethrown below as a
            ' PayrollCalculationException.
            Try
                ' Marks the payroll as not calculated, so that it reads as awaiting recalculation.
                EmployeeMonthlyPayroll.Calculated = False
                ' Only the day counts and salary totals listed here are reset to zero; other
                ' fields of the payroll keep their values.
                EmployeeMonthlyPayroll.TotalDays = 0
                EmployeeMonthlyPayroll.PaidVacationDays = 0
                EmployeeMonthlyPayroll.DueDays = 0
                EmployeeMonthlyPayroll.UnpaidVacationDays = 0
                EmployeeMonthlyPayroll.ActualBasicSalary = 0
                EmployeeMonthlyPayroll.DueSalary = 0
                EmployeeMonthlyPayroll.SSSalary = 0

                ' The reset record is passed to UpdateMonthlyPayroll, which receives the caller's
                ' Commit flag directly.
                UpdateMonthlyPayroll(EmployeeMonthlyPayroll, Commit)
            Catch ex As Exception
                ' The condition is written the other way round from the sibling methods, but the
                ' result is the same: the inner message when present, otherwise the caller's own
                ' message.
                Throw New Entities.Extensions.PayrollCalculationException(New AnonymousTypes.SystemLexicon("ClearEmployeeMonthlyPayrollCalculatedData").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Delegates vacation entitlement calculation to the HR manager and converts any failure
        ''' into a PayrollCalculationException under this method's lexicon name.
        ''' </summary>
        Private Sub CalculateEmployeeVacationEntitlements(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean)
            Try
                ' Commit is passed through, so saving is left to the HR method.
                GetHR.CalculateEmployeeVacationEntitlements(Employee, PayrollMonth, Commit)
            Catch ex As Exception
                ' The error is rethrown with the inner or the outer message under this method's
                ' lexicon name.
                Throw New Entities.Extensions.PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeVacationEntitlements").LexiconValue, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Delegates the monthly auto-credit for the pay month to the HR manager and wraps its
        ''' failures in the same way.
        ''' </summary>
        Private Sub CalculateEmployeeMonthlyAutoCreditByPayMonth(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean)
            Try
                ' Commit is passed through unchanged, so this wrapper makes no save of its own.
                GetHR.CalculateEmployeeMonthlyAutoCreditByPayMonth(Employee, PayrollMonth, Commit)
            Catch ex As Exception
                ' The error is rethrown with the inner or the outer message under this method's
                ' lexicon name.
                Throw New Entities.Extensions.PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeMonthlyAutoCreditByPayMonth").LexiconValue, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Rebuilds the employee's credited ticket accruals for the payroll month, one per age
        ''' group defined in setup for the employee's cluster and property.
        ''' </summary>
        Private Sub CalculateEmployeeMonthlyTicketAccrual(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean)
            Try
                ' Age group codes come from setup and are used again by the insert below.
                Dim AgeGroups = GetST.GetAgeGroups(Employee.ClusterCode, Employee.PropertyCode).Select(Function(X) X.AgeGroupCode).ToList
                ' The existing credits are removed before any eligibility check. A suspended or
                ' non-entitled employee is left with this month's credits deleted and none
                ' recreated, and a rerun does not stack duplicates.
                DeleteEmployeeMonthlyTicketAccrualByPayrollMonth(Employee, PayrollMonth, False)
                ' SuspnededEmployee is read as a member of the class; when it is True the method
                ' returns early, without the save at its end.
                If SuspnededEmployee Then Exit Sub
                'Return in case of not not eligible for Ticket.
                If Not Employee.TicketEntitlement Then Exit Sub
                'Check if ticket sector not set assign zero and create message log
                If Employee.TicketSectorCode Is Nothing Then
                    ' A missing sector is only logged with type "T"; the method goes on to insert
                    ' accruals anyway.
                    InsertMessagesLog(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, "T", String.Format(New AnonymousTypes.SystemLexicon("MissingTicketSector").LexiconValue, Employee.EmployeeNumber), False)
                End If
                'Check if ticket Class not set assign zero and create message log
                If Employee.TicketClassCode Is Nothing Then
                    ' A missing class is logged the same way and does not stop the insert.
                    InsertMessagesLog(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, "T", String.Format(New AnonymousTypes.SystemLexicon("MissingTicketClass").LexiconValue, Employee.EmployeeNumber), False)
                End If
                'Add Employee Monthly Ticket Accrual to the employeeTickets table
                InsertEmployeeMonthlyTicketAccrual(Employee, PayrollMonth, AgeGroups, False)
                ' The deletion and the insert were both given False, so this call persists both
                ' according to Commit.
                SaveChanges(Commit)
            Catch ex As Exception
                ' Errors from the deletion, the logging, the insert or the save are rethrown under
                ' this method's lexicon name.
                Throw New Entities.Extensions.PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeMonthlyTicketAccrual").LexiconValue, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Inserts one credited "C" ticket per age group that has a non-zero accrual on
        ''' PayrollMonth.LastDate and a known cost.
        ''' </summary>
        Private Sub InsertEmployeeMonthlyTicketAccrual(ByVal Employee As Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal AgeGroups As List(Of String), ByVal Commit As Boolean)
            For Each AgeGroup As String In AgeGroups
                ' The accrual count can be fractional because it is a Decimal; a count of zero
                ' skips the age group.
                Dim TicketAccrualCount As Decimal = GetHR().GetEmployeeTicketAccrualByDate(Employee, AgeGroup, PayrollMonth.LastDate)
                Dim ticket As New EmployeeTicket
                If TicketAccrualCount <> 0 Then
                    ' The cost lookup returns a nullable value, so an unknown cost is told apart
                    ' from a cost of zero.
                    Dim TicketCost = GetHR().GetEmployeeTicketCost(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, AgeGroup, TicketAccrualCount)
                    ' A missing cost is logged instead of inserting a ticket, and the remaining
                    ' age groups still proceed.
                    If TicketCost.HasValue Then
                        ' The cost is rounded to the employee currency's decimals, with midpoints
                        ' going away from zero. Example: 12.345 with 2 decimals becomes 12.35, and
                        ' -12.345 becomes -12.35.
                        ticket = New EmployeeTicket With
                        {
                         .ClusterCode = Employee.ClusterCode,
                         .PropertyCode = Employee.PropertyCode,
                         .EmployeeNumber = Employee.EmployeeNumber,
                         .AgeGroupCode = AgeGroup,
                         .AdjustmentFlag = "C",
                         .TicketDate = PayrollMonth.LastDate,
                         .TicketCount = TicketAccrualCount,
                         .TicketCost = Math.Round(TicketCost.Value, Employee.Currency.CurrencyDecimals, MidpointRounding.AwayFromZero),
                         .Credit = True,
                         .TicketDescription = New AnonymousTypes.SystemLexicon("MonthlyAutoCredit").LexiconValue,
                         .PayMonth = PayrollMonth.PayMonth,
                         .Posted = False,
                         .AddedBySystem = True
                        }
                        ' The ticket is inserted with False for its flags, and saving is left to
                        ' the end of the method.
                        GetHR().InsertEmployeeTicket(ticket, Nothing, False, False)
                    Else
                        ' The "T" log records that no ticket cost was found for this employee.
                        InsertMessagesLog(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, "T", New AnonymousTypes.SystemLexicon("MissingTicketCost").LexiconValue, False)
                    End If
                End If
            Next
            ' This method has no try block of its own, so its failures propagate to the caller,
            ' which wraps them.
            SaveChanges(Commit)
        End Sub

        ''' <summary>
        ''' Removes credited tickets in the setup age groups whose TicketDate falls in the same year
        ''' and month as PayrollMonth.ContractEndDate.
        ''' </summary>
        Private Sub DeleteEmployeeMonthlyTicketAccrualByPayrollMonth(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal Commit As Boolean)
            ' Age groups are loaded again here, so the deletion uses the same setup list as the
            ' insert.
            Dim AgeGroups = GetST.GetAgeGroups(Employee.ClusterCode, Employee.PropertyCode).Select(Function(X) X.AgeGroupCode).ToList
            ' Debit tickets and tickets in age groups not in setup are kept. The match compares
            ' year and month only, so any day within that month qualifies.
            Dim EmployeeMonthlyTicketAccruals As IEnumerable(Of EmployeeTicket) = Employee.EmployeeTickets.Where(Function(EmployeeTicket) AgeGroups.Contains(EmployeeTicket.AgeGroupCode) _
                                                                                                                  And
                                                                                                                  PayrollMonth.ContractEndDate.Year = EmployeeTicket.TicketDate.Year _
                                                                                                                  AndAlso
                                                                                                                  PayrollMonth.ContractEndDate.Month = EmployeeTicket.TicketDate.Month _
                                                                                                                   AndAlso
                                                                                                                   EmployeeTicket.Credit = True)
            ' ToList copies the matches before removal, so Employee.EmployeeTickets is not changed
            ' while it is being enumerated.
            For Each EmployeeMonthlyTicketAccrual As EmployeeTicket In EmployeeMonthlyTicketAccruals.ToList
                'Remove EmployeeTicket from Employee.EmployeeTickets collection
                Employee.EmployeeTickets.Remove(EmployeeMonthlyTicketAccrual)
            Next
            ' Failures are not caught here; they reach CalculateEmployeeMonthlyTicketAccrual's
            ' handler.
            SaveChanges(Commit)
        End Sub

        ''' <summary>
        ''' Calculates the Ticket Allowance for the settlement or the leave payroll
        ''' </summary>
        ''' <param name="Employee"></param>
        ''' <param name="PayrollMonth"></param>
        ''' <param name="TicketAllowance"></param>
        ''' <param name="Commit"></param>
        ''' <remarks></remarks>
        Private Sub CalculateEmployeeTicketAllowance(ByVal Employee As Entities.Employee, ByVal PayrollMonth As Entities.PayrollMonth, ByVal MonthlyPayroll As Entities.MonthlyPayroll, ByVal TicketAllowance As Entities.Allowance, ByVal Commit As Boolean)
            ' Failures while filtering, updating or saving are rethrown below as a
            ' PayrollCalculationException.
            Try
                ' When SuspnededEmployee is True the method returns before any allowance is added
                ' or saved.
                If SuspnededEmployee Then Exit Sub
                ' Credited tickets dated from FirstDate to LastDate, both ends inclusive, are
                ' selected; debit tickets are not subtracted.
                Dim EmployeeTickets = Employee.EmployeeTickets.Where(Function(EmployeeTicket) PayrollMonth.FirstDate <= EmployeeTicket.TicketDate AndAlso EmployeeTicket.TicketDate <= PayrollMonth.LastDate AndAlso EmployeeTicket.Credit = True)
                ' Each ticket adds its TicketCost to the same allowance code. Example: two tickets
                ' of 400 and 250 add 650 in total, each call passing MonthPayrollDays.
                For Each EmployeeTicket As EmployeeTicket In EmployeeTickets
                    'Update Payroll Monthly Allowance
                    UpdateEmployeeMonthlyPayrollAllowance(Employee, MonthlyPayroll, PayrollMonth.PayMonth, PayrollMonth.PayMonth, TicketAllowance.AllowanceCode, Nothing, EmployeeTicket.TicketCost, 0, MonthlyPayroll.MonthPayrollDays, False)
                Next
                ' The allowance updates were given False and are persisted here according to
                ' Commit.
                SaveChanges(Commit)
            Catch ex As Exception
                ' The error is rethrown with the inner or the outer message under this method's
                ' lexicon name.
                Throw New Entities.Extensions.PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeTicketAllowance").LexiconValue, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try
        End Sub

#Region "Select Queries"

        ''' <summary>
        ''' Filters the two-argument overload's recurring allowances by an optional allowance type.
        ''' </summary>
        Public Function GetRecurringAllowances(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AllowanceType As Nullable(Of Constants.AllowanceTypes)) As System.Linq.IQueryable(Of Entities.Allowance) Implements Interfaces.PR.IPR.GetRecurringAllowances
            ' InkindLogic is True only when InKind is requested; any other type, or none, gives
            ' False.
            Dim InkindLogic As Boolean = AllowanceType.HasValue AndAlso AllowanceType.Value = Constants.AllowanceTypes.InKind
            ' A null type returns every recurring allowance. Otherwise both the type and the
            ' Inkind flag must match: asking for InKind keeps InKind allowances with Inkind True,
            ' and any other type keeps matches with Inkind False.
            Return GetRecurringAllowances(ClusterCode, PropertyCode).Where(Function(Allowance) AllowanceType Is Nothing OrElse (Allowance.AllowanceType = AllowanceType AndAlso Allowance.Inkind = InkindLogic))
        End Function

#End Region

    End Class
End Namespace
