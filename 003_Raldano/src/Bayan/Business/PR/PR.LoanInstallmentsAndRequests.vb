' Validates and records employee loans, their monthly installments and salary-advance requests
' against payroll months, employee salary and payroll and workflow setup. The Insert, Update and
' Delete helpers call their matching Validate method before touching the loan's installment
' collection, and the general rules live in ValidateLoan and ValidateLoanInstallment. Payroll
' months are handled as "MM/yyyy" strings, split on the slash into month and year, and a month
' that exists and is Posted blocks most changes. PostLoanRequest and PostAdvanceSalaryRequest
' stage their work with Commit False and save once at the end when asked.
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Core.MainHelper
Imports Raldano.Base.DbCxt
Imports Raldano.Bayan.Business
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Persistence.DBContext.View
Imports Raldano.Bayan.Entities.Extensions
Imports System.Transactions
Imports System.Data.Entity
Imports System.Data
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Base
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Base

Namespace Bayan.Business.PR
    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

#Region "Loan Installment"

        Private Sub InsertLoanInstallment(ByVal Loan As Loan, ByVal LoanInstallment As LoanInstallment, ByVal EmployeestartDate As Date, ByVal CurrentSalary As Decimal, ByVal Commit As Boolean)
            ' Takes the highest existing number, or 0 from FirstOrDefault on an empty collection,
            ' so numbering starts at 1; with installments 1, 2 and 3 present the new one gets 4.
            Dim Installment = (From Ins In Loan.LoanInstallments Order By Ins.InstallmentNumber Descending Select Ins.InstallmentNumber).FirstOrDefault

            LoanInstallment.InstallmentNumber = Installment + 1

            ValidateInsertLoanInstallment(LoanInstallment, EmployeestartDate, CurrentSalary)
            Loan.LoanInstallments.Add(LoanInstallment)
            SaveChanges(Commit)
        End Sub

        Private Sub UpdateLoanInstallment(ByVal Loan As Loan, ByVal LoanInstallment As LoanInstallment, ByVal EmployeestartDate As Date, ByVal CurrentSalary As Decimal, ByVal Commit As Boolean)
            ' The match is by reference identity (Is), not by key, so the caller must pass the
            ' very instance held in Loan.LoanInstallments.
            Dim LoanInstallmentToUpdate = (From LI In Loan.LoanInstallments Where LI Is LoanInstallment).FirstOrDefault
            LoanInstallmentToUpdate.InstallmentPayrollMonth = LoanInstallment.InstallmentPayrollMonth
            LoanInstallmentToUpdate.InstallmentAmount = LoanInstallment.InstallmentAmount
            LoanInstallmentToUpdate.PaidAmount = LoanInstallment.PaidAmount
            ' Runs after the fields are assigned, so the checks see the new month, amount and paid
            ' amount.
            ValidateUpdateLoanInstallment(LoanInstallmentToUpdate, EmployeestartDate, CurrentSalary)
        End Sub

        Private Sub DeleteLoanInstallment(ByVal Loan As Loan, ByVal LoanInstallment As LoanInstallment, ByVal Commit As Boolean)
            ' Validation runs before Remove, so a rejected installment stays in the collection.
            ValidateDeleteLoanInstallment(LoanInstallment)
            Loan.LoanInstallments.Remove(LoanInstallment)
            SaveChanges(Commit)
        End Sub

        Private Sub ValidateInsertLoanInstallment(ByVal LoanInstallment As LoanInstallment, ByVal EmployeestartDate As Date, ByVal CurrentSalary As Decimal)
            ValidateLoanInstallment(LoanInstallment, EmployeestartDate, CurrentSalary)
        End Sub

        Private Sub ValidateUpdateLoanInstallment(ByVal LoanInstallment As LoanInstallment, ByVal EmployeestartDate As Date, ByVal CurrentSalary As Decimal)
            ValidateLoanInstallment(LoanInstallment, EmployeestartDate, CurrentSalary)
            ' The stored row is looked up by the full key so its PaidAmount can be compared; paid
            ' amounts can only be changed elsewhere, never through an installment update.
            Dim LoanInstallmentInDB = GetLoanInstallment(LoanInstallment.ClusterCode, LoanInstallment.PropertyCode, LoanInstallment.LoanID, LoanInstallment.InstallmentNumber)

            If LoanInstallmentInDB.PaidAmount <> LoanInstallment.PaidAmount Then
                Throw New LoanInstallmentPaidAmountModificationException
            End If
        End Sub

        ''' <summary>
        ''' Checks run in a fixed order: required codes, a positive amount, a posted month, the
        ''' employee start date and then salary, so the first failing rule decides the exception.
        ''' </summary>
        Private Sub ValidateLoanInstallment(ByVal LoanInstallment As LoanInstallment, ByVal EmployeestartDate As Date, ByVal CurrentSalary As Decimal)

            If String.IsNullOrEmpty(LoanInstallment.ClusterCode) Then
                Throw New RequiredFieldException(GetPropertyName(Of LoanInstallment, String)(Function(x) x.ClusterCode))
            End If

            If String.IsNullOrEmpty(LoanInstallment.PropertyCode) Then
                Throw New RequiredFieldException(GetPropertyName(Of LoanInstallment, String)(Function(x) x.PropertyCode))
            End If

            If LoanInstallment.InstallmentAmount <= 0 Then
                Throw New InvalidValueException(GetPropertyName(Of LoanInstallment, Decimal)(Function(x) x.InstallmentAmount))
            End If

            ' A month with no payroll month record is accepted here; only an existing month marked
            ' Posted is rejected.
            Dim payrollMonth = GetPayrollMonth(LoanInstallment.ClusterCode, LoanInstallment.PropertyCode, LoanInstallment.InstallmentPayrollMonth)

            If Not payrollMonth Is Nothing AndAlso payrollMonth.Posted Then
                Throw New LoanInstallmentInClosedMonthException
            End If

            Dim FakePayrollMonth = GetST.GetFakePayrollMonth(LoanInstallment.ClusterCode, LoanInstallment.PropertyCode, EmployeestartDate)
            ' Index 1 of "MM/yyyy" is the year and index 0 the month, giving the first day of the
            ' installment month.
            Dim Payrolldate = New Date(CInt(LoanInstallment.InstallmentPayrollMonth.Split("/"c)(1)), CInt(LoanInstallment.InstallmentPayrollMonth.Split("/"c)(0)), 1)
            ' Because the first of the month is compared, an employee who started on day 15 cannot
            ' have an installment in that same month, but the next month passes.
            If Payrolldate < EmployeestartDate Then
                Throw New InstallmentPayrollMonthLessThanEmployeeStartDateException
            End If

            ' Strictly greater fails, so an installment equal to the current salary is allowed.
            If LoanInstallment.InstallmentAmount > CurrentSalary Then
                Throw New InstallmentAmountExceedCurrentBasicSalaryException
            End If


        End Sub

        Private Sub ValidateDeleteLoanInstallment(ByVal LoanInstallment As LoanInstallment)

            ' Any payment at all, even a partial one, blocks deletion.
            If LoanInstallment.PaidAmount > 0 Then
                Throw New LoanInstallmentPaidAmountModificationException
            End If

            Dim payrollMonth = GetPayrollMonth(LoanInstallment.ClusterCode, LoanInstallment.PropertyCode, LoanInstallment.InstallmentPayrollMonth)

            If Not payrollMonth Is Nothing AndAlso payrollMonth.Posted Then
                Throw New LoanInstallmentInClosedMonthException
            End If

        End Sub

#End Region

#Region "Loan"

        Private Sub ValidateInsertLoan(ByVal Loan As Loan)
            ValidateLoan(Loan)
            ' The duplicate check comes after the general rules, so an invalid loan reports its
            ' content error before a key clash.
            Dim LoanInDB = GetLoan(Loan.ClusterCode, Loan.PropertyCode, Loan.LoanID)
            If Not LoanInDB Is Nothing Then
                Throw New DuplicateKeyException(GetPropertyName(Of Loan, Integer)(Function(x) x.LoanID))
            End If
        End Sub

        Private Sub ValidateLoan(ByVal Loan As Loan)

            ' A loan must carry its installments before validation, which is why callers add them
            ' first.
            If Loan.LoanInstallments Is Nothing OrElse Loan.LoanInstallments.Count = 0 Then
                Throw New EmptyInstallmentsException
            End If

            ' Zero passes these three checks; only negative amounts are rejected.
            If Loan.MonthlyInstallmentAmount < 0 Then
                Throw New InvalidValueException(GetPropertyName(Of Loan, Decimal)(Function(x) x.MonthlyInstallmentAmount))
            End If

            If Loan.LoanAmount < 0 Then
                Throw New InvalidValueException(GetPropertyName(Of Loan, Decimal)(Function(x) x.LoanAmount))
            End If

            If Loan.PaidAmount < 0 Then
                Throw New InvalidValueException(GetPropertyName(Of Loan, Decimal)(Function(x) x.PaidAmount))
            End If

            'FirstInstallmentMonth validations
            If Not Loan.LoanInstallments.Any(Function(i) i.PaidAmount > 0) Then
                ' The first installment month is checked for a posted month only while nothing has
                ' been paid; once any installment has a payment this check is skipped.
                Dim installmentPayrollMonth = GetPayrollMonth(Loan.ClusterCode, Loan.PropertyCode, Loan.FirstInstallmentMonth)
                If Not installmentPayrollMonth Is Nothing AndAlso installmentPayrollMonth.Posted Then
                    Throw New LoanFirstInstallmentInClosedMonthException
                End If
            End If

            ' The installments must add up to the loan amount exactly: three installments of 400
            ' pass for a 1200 loan, but fail for 1199.
            Dim LoanInstallmentTotalAmount = (From LI In Loan.LoanInstallments Select LI.InstallmentAmount).Sum

            If LoanInstallmentTotalAmount <> Loan.LoanAmount Then
                Throw New InvalidTotalPayValueException(CStr(LoanInstallmentTotalAmount), Loan.EmployeeNumber)
            End If

            For Each LoanInstallment In Loan.LoanInstallments
                ' Each installment is compared with every other one, skipping itself by reference,
                ' so two installments can never share a payroll month.
                If Loan.LoanInstallments.Any(Function(li) li IsNot LoanInstallment AndAlso li.InstallmentPayrollMonth = LoanInstallment.InstallmentPayrollMonth) Then
                    Throw New DuplicateKeyException(GetPropertyName(Of LoanInstallment, String)(Function(x) x.InstallmentPayrollMonth))
                End If
            Next
            ' The salary-multiplier ceiling and the blocked-employee check run before the monthly
            ' amount is compared with basic salary.
            ValidateEmployeeLoanAmount(Loan.ClusterCode, Loan.PropertyCode, Loan.EmployeeNumber, Loan.LoanAmount, Loan.LoanID)

            Dim Employee = GetEmployee(Loan.ClusterCode, Loan.PropertyCode, Loan.EmployeeNumber)
            If Loan.MonthlyInstallmentAmount > Employee.CurrentBasicSalary Then
                Throw New MonthlyInstallmentAmountExceedCurrentBasicSalaryException
            End If
        End Sub

        ''' <summary>
        ''' LoanID is passed so the loan being validated is not counted twice among the employee's
        ''' existing loans when it is updated.
        ''' </summary>
        Private Sub ValidateEmployeeLoanAmount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal LoanAmount As Decimal, ByVal LoanID As Integer)
            Dim BLST = GetST()
            If BLST.EmployeeIsBlocked(ClusterCode, PropertyCode, EmployeeNumber) Then
                Throw New EmployeeIsBlockedException
            End If
            Dim Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            ' Without a configured multiplier there is no ceiling and only the blocked check
            ' applies.
            Dim Multiplier = BLST.GetPayrollSetup(ClusterCode, PropertyCode).LoanSalaryMultiplier
            If Multiplier.HasValue Then
                Dim currentSalary = Employee.CurrentBasicSalary
                ' With a salary of 2000 and a multiplier of 3 the ceiling is 6000.
                Dim maxLoanAmount = currentSalary * Multiplier.Value
                If LoanAmount > maxLoanAmount Then
                    Throw New LoanAmountExceedMaximumLoanAmountException
                End If
                ' Sums the full LoanAmount of every other loan of the employee, whatever has been
                ' paid on it; with 4000 in other loans a new 2500 loan gives 6500 and is rejected.
                Dim totalLoans = (From L In Employee.Loans Where L.LoanID <> LoanID Select Amount = L.LoanAmount).Sum

                If LoanAmount + totalLoans > maxLoanAmount Then
                    Throw New LoanAmountExceedMaximumLoanAmountException
                End If
            End If
        End Sub

        Private Sub ValidateDeleteLoan(ByVal Loan As Loan)
            For Each loanInstallment In Loan.LoanInstallments
                ' Every installment is checked, paid or not, so any installment falling in a
                ' posted month prevents deleting the loan.
                Dim payrollMonth = GetPayrollMonth(Loan.ClusterCode, Loan.PropertyCode, loanInstallment.InstallmentPayrollMonth)

                If Not payrollMonth Is Nothing AndAlso payrollMonth.Posted Then
                    Throw New LoanDeletmentWithPayedPlacement
                End If
            Next
        End Sub

        Private Sub ValidateUpdateLoan(ByVal Loan As Loan)
            ' Updates apply the same rules as inserts but skip the duplicate LoanID check.
            ValidateLoan(Loan)
        End Sub

        Private Sub ValidateUpdateLoanCashInstallment(ByVal Loan As Loan, ByVal PaymentAmount As Decimal)
            Dim BLST = GetST()
            If BLST.EmployeeIsBlocked(Loan.ClusterCode, Loan.PropertyCode, Loan.EmployeeNumber) Then
                Throw New EmployeeIsBlockedException
            End If
            ' Checks the blocked employee first, then requires a strictly positive payment.
            If PaymentAmount <= 0 Then
                Throw New InvalidAmountValue(CStr(PaymentAmount))
            End If
        End Sub

        Private Sub InsertLoan(ByRef Loan As Loan, ByVal Commit As Boolean)
            ' The whole loan, installments included, is validated before the persistence layer
            ' sees it.
            ValidateInsertLoan(Loan)

            Dim loanDB As New LoanPrst(DataContext)
            loanDB.Insert(Loan, Commit)
        End Sub

        Private Sub ValidateCancelLoanCashPayment(ByVal Loan As Loan, ByVal CanelledAmount As Decimal)
            Dim BLST = GetST()
            If BLST.EmployeeIsBlocked(Loan.ClusterCode, Loan.PropertyCode, Loan.EmployeeNumber) Then
                Throw New EmployeeIsBlockedException
            End If

            If CanelledAmount <= 0 Then
                Throw New InvalidAmountValue(CStr(CanelledAmount))
            End If
            ' Only cash paid on this loan in the current month can be cancelled.
            Dim CurrentMonthPaidAmount = GetTotalLoanCashPaymentInCurrentMonth(Loan.ClusterCode, Loan.PropertyCode, Loan.LoanID)

            If CurrentMonthPaidAmount = 0 Then
                Throw New ThereIsNoCashPaymentInCurrentMonthException
            End If

            ' With 300 paid this month, cancelling 300 passes and 350 is rejected.
            If CanelledAmount > CurrentMonthPaidAmount Then
                Throw New CancelledAmountGreaterThanPaidAmountException
            End If

        End Sub

        Public Function ShiftLoanInstallments(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanInstallments As List(Of LoanInstallment), ByVal MonthShifts As Integer, ByVal FirstPayMonth As String) As List(Of LoanInstallment) Implements IPR.ShiftLoanInstallments
            ' A zero shift returns the input untouched, skipping even the empty-list check.
            If MonthShifts = 0 Then Return LoanInstallments
            If LoanInstallments Is Nothing OrElse LoanInstallments.Count = 0 Then
                Throw New InvalidValueException("LoanInstallments")
            End If

            ' Sorting by InstallmentNumber only fixes the processing order; the same installment
            ' objects are modified in place and the original list is returned.
            Dim LoanInstallmentsSorted = (From Ins In LoanInstallments Order By Ins.InstallmentNumber).ToList
            Dim FirstPayDate = New Date(CInt(FirstPayMonth.Split("/"c)(1)), CInt(FirstPayMonth.Split("/"c)(0)), 1)

            Dim PayDate As New Date
            Dim PayrollMonth As String = ""

            Dim PayrollMonthEntity As PayrollMonth = Nothing

            For Each LoanInsallment In LoanInstallmentsSorted
                PayDate = New Date(CInt(LoanInsallment.InstallmentPayrollMonth.Split("/"c)(1)), CInt(LoanInsallment.InstallmentPayrollMonth.Split("/"c)(0)), 1)
                ' Installments before FirstPayMonth keep their month; those on or after it move by
                ' MonthShifts, which may be negative.
                If PayDate >= FirstPayDate Then
                    PayDate = PayDate.AddMonths(MonthShifts)
                    ' Formatting the year with "00" still prints all its digits, so the result
                    ' keeps the "MM/yyyy" shape used everywhere else.
                    PayrollMonth = PayDate.Month.ToString("00") & "/" & PayDate.Year.ToString("00")
                    PayrollMonthEntity = GetPayrollMonth(ClusterCode, PropertyCode, PayrollMonth)
                    ' If a target month is posted the exception leaves installments processed
                    ' before it already shifted.
                    If Not PayrollMonthEntity Is Nothing AndAlso PayrollMonthEntity.Posted Then
                        Throw New LoanInstallmentInClosedMonthException
                    End If
                    LoanInsallment.InstallmentPayrollMonth = PayrollMonth
                End If
            Next


            For Each LoanInstallmemt In LoanInstallmentsSorted
                ' Overlaps are checked after all moves: installments in months 1, 2 and 3 with
                ' FirstPayMonth at month 2 shifted by +1 become 1, 3, 4 and pass, but shifted by
                ' -1 become 1, 1, 2 and throw.
                If LoanInstallmentsSorted.Where(Function(li) li IsNot LoanInstallmemt AndAlso li.InstallmentPayrollMonth = LoanInstallmemt.InstallmentPayrollMonth).Any Then
                    Throw New LoanInstallmentOverlapException
                End If
            Next

            Return LoanInstallments

        End Function

        Public Sub ValidateAdvanceSalaryRequestDate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AdvanceDate As Date) Implements IPR.ValidateAdvanceSalaryRequestDate
            If AdvanceDate = Nothing Then
                Throw New InvalidSalaryAdvanceRequestDateException
            End If

            ' Unlike installments, the advance month must already exist as a payroll month and
            ' must not be posted; a missing month is rejected too.
            Dim PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, AdvanceDate.Month.ToString().PadLeft(2, "0"c) & "/" & AdvanceDate.Year)
            If Not PayrollMonth Is Nothing Then
                If PayrollMonth.Posted Then
                    Throw New InvalidSalaryAdvanceRequestDateException
                End If
            Else
                Throw New InvalidSalaryAdvanceRequestDateException
            End If
            Dim WFSetup = GetST.GetWorkflowSetup(ClusterCode, PropertyCode)
            ' Both day limits are optional and inclusive: with a minimum of 5 and a maximum of 20,
            ' day 20 passes and day 21 fails.
            If WFSetup.AdvanceMaximumDay IsNot Nothing Then
                If AdvanceDate.Day > WFSetup.AdvanceMaximumDay Then
                    Throw New InvalidSalaryAdvanceRequestDateException
                End If
            End If

            If WFSetup.AdvanceMinimumDay IsNot Nothing Then
                If AdvanceDate.Day < WFSetup.AdvanceMinimumDay Then
                    Throw New InvalidSalaryAdvanceRequestDateException
                End If
            End If
        End Sub

        Public Sub PostLoanRequest(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal RequestID As Integer, ByVal LoanRequest As Extensions.WFRequests.LoanRequest, ByVal Commit As Boolean) Implements IPR.PostLoanRequest
            ' The installment start date is reduced to its "MM/yyyy" payroll month, which becomes
            ' the loan's FirstInstallmentMonth and the start of the generated schedule.
            Dim FirstInstallmentMonth = LoanRequest.InstallmentStartDate.Value.Month.ToString("00") & "/" & LoanRequest.InstallmentStartDate.Value.Year.ToString("00")
            Dim LoanSchedule = GetLoanScheduledInstallmentsByMonthlyAmount(ClusterCode, PropertyCode, EmployeeNumber, FirstInstallmentMonth, LoanRequest.LoanAmount, LoanRequest.MonthlyPayment)

            ' A new loan starts with nothing paid, is active and keeps the workflow request ID
            ' that created it.
            Dim Loan = New Loan() With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .LoanID = GetNewLoanID(ClusterCode, PropertyCode), .EmployeeNumber = EmployeeNumber, .LoanTypeID = LoanRequest.LoanTypeID, .FirstInstallmentMonth = FirstInstallmentMonth, .LoanAmount = LoanRequest.LoanAmount, .MonthlyInstallmentAmount = LoanRequest.MonthlyPayment, .PaidAmount = 0, .Active = True, .WFRequestID = RequestID}

            Dim Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            Dim EmployeestartDate = Employee.StartDate
            Dim CurrentSalary = Employee.CurrentBasicSalary

            ' Installments are added one by one so each gets the next number and is checked
            ' against the employee's start date and salary; if no schedule comes back, the loan
            ' has no installments and InsertLoan rejects it.
            If Not LoanSchedule Is Nothing Then
                For Each LI In LoanSchedule
                    InsertLoanInstallment(Loan, LI, EmployeestartDate, CurrentSalary, False)
                Next
            End If

            ' Insert runs after the installments are attached because ValidateLoan needs them to
            ' check the total against LoanAmount and the month uniqueness.
            InsertLoan(Loan, False)

            ' The workflow request is marked posted in the same unit of work, so nothing is
            ' written until the single SaveChanges below.
            GetHR().PostWFRequest(ClusterCode, PropertyCode, RequestID, Nothing, Nothing, False)
            If Commit Then
                SaveChanges(True)
            End If
        End Sub

        Public Sub PostAdvanceSalaryRequest(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal RequestID As Integer, ByVal AdvanceSalaryRequest As Extensions.WFRequests.SalaryAdvanceRequest, ByVal Commit As Boolean) Implements IPR.PostAdvanceSalaryRequest
            ' The month is read before validation, but ValidateAdvanceSalaryRequestDate throws
            ' when it is missing or posted, so PayMonth is only read for an existing open month.
            Dim PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, AdvanceSalaryRequest.AdvanceDate.Value.Month.ToString("00") & "/" & AdvanceSalaryRequest.AdvanceDate.Value.Year.ToString("00"))
            ValidateAdvanceSalaryRequestDate(ClusterCode, PropertyCode, AdvanceSalaryRequest.AdvanceDate)
            ' The advance date text is the payroll month's PayMonth followed by a slash and the
            ' unpadded day of month.
            Dim AdvanceDate = PayrollMonth.PayMonth & "/" & AdvanceSalaryRequest.AdvanceDate.Value.Day
            Dim Advance = InstantiateAdvanceEntity(ClusterCode, PropertyCode, PayrollMonth.PayMonth, AdvanceDate, EmployeeNumber, AdvanceSalaryRequest.AdvanceAmount, RequestID)
            ' The advance and the workflow posting are staged without committing and saved
            ' together only when Commit is True.
            InsertAdvance(Advance, False)
            GetHR().PostWFRequest(ClusterCode, PropertyCode, RequestID, Nothing, Nothing, False)
            If Commit Then
                SaveChanges(True)
            End If
        End Sub
#End Region

    End Class
End Namespace
