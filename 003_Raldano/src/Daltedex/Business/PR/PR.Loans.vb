Imports Raldano.Daltedex.Interfaces.PR
Imports Raldano.Daltedex.Entities
Imports Raldano.Core
Imports Raldano.Core.Framework.Core
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.AnonymousTypes
Imports Raldano.Core.Framework.Persistence
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Base
Imports System.Transactions
Imports System.Data.Entity
Imports Raldano.Daltedex.Interfaces.ST
Namespace Daltedex.Business.PR
Partial Public Class PR
    Inherits BusinessManagerBase
    Implements IPR


#Region "Methods"

#Region "Private"

#Region "Other"

#Region "Loan"

    ''' <summary>
    ''' Calculates the loan deduction (To be reclaimed from the end of service reward) for a
    ''' terminated employee
    ''' </summary>
    ''' <param name="Employee">Employee</param>
    ''' <param name="EmployeeMonthlyPayroll">Monthly payroll of an employee</param>
    ''' <param name="PayrollMonth">Payroll Month where payroll is being calculated</param>
    ''' <param name="Commit">Commit Changes</param>
    Private Sub CalculateTerminatedEmployeeLoanDeduction(ByVal Employee As Employee,
                                                         ByVal EmployeeMonthlyPayroll As MonthlyPayroll,
                                                         ByVal PayrollMonth As PayrollMonth,
                                                         ByVal Commit As Boolean)

        Try
            ' Suspended employees get no loan recovery, so no payments or deductions are created
            ' for them.
            If SuspnededEmployee Then Exit Sub

            ' The loans are loaded into a list before looping, since each installment in the loop
            ' calls SaveChanges.
            Dim Loans As List(Of Loan) = GetActiveUnpaidEmployeeLoans(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber).ToList

            For Each Loan As Loan In Loans

                ' All installments with a remaining balance are taken, not only those due this
                ' month, so the whole unpaid loan is recovered. For example, an installment of 500
                ' with 200 paid still qualifies with 300 left.
                Dim Installments As List(Of LoanInstallment) = (From Installment In Loan.LoanInstallments
                                                                Let RemainingInstallmentAmount = (Installment.InstallmentAmount - Installment.PaidAmount)
                                                                Where RemainingInstallmentAmount > Decimal.Zero
                                                                Select Installment).ToList

                '' The Installments of the loan that have to be deducted in this monthly processing
                For Each Installment As LoanInstallment In Installments

                    ProcessLoanInstallmentDeductedFromSalary(Employee, EmployeeMonthlyPayroll, PayrollMonth, Installment, Commit)

                Next
            Next
        Catch ex As Exception
            ' Any failure, including validation, is rethrown as PayrollCalculationException. It
            ' carries the inner exception's message when there is one, otherwise the exception's
            ' own message.
            Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateTerminatedEmployeeLoanDeduction").LexiconValue,
                                                  If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Process the deduction of the loan installment from the salary of the employee
    ''' </summary>
    ''' <param name="MonthlyPayroll">Monthly payroll of the employee</param>
    ''' <param name="PayrollMonth">Payroll month being processed</param>
    ''' <param name="Installment">Loan installment to deduct</param>
    ''' <param name="Commit">Commit Changes</param>
    Private Sub ProcessLoanInstallmentDeductedFromSalary(ByVal Employee As Employee,
                                                         ByVal MonthlyPayroll As MonthlyPayroll,
                                                         ByVal PayrollMonth As PayrollMonth,
                                                         ByVal Installment As LoanInstallment,
                                                         ByVal Commit As Boolean)
        ' A missing installment is skipped without any payment or deduction.
        If Installment Is Nothing Then
            Exit Sub
        End If

        '' Remaining amount to be paid = Installment amount - paid amount
        Dim RemainingInstallmentAmount = Installment.InstallmentAmount - Installment.PaidAmount

        ' Validation is off here, so the duplicate and required-field checks do not run for
        ' settlement recoveries. The payment is only added to the installment and is stored by
        ' SaveChanges below.
        InsertLoanPayment(Installment, PayrollMonth.FirstDate, PayrollMonth.PayMonth, RemainingInstallmentAmount, False, False, False)

        ' The full remaining amount is charged as a payroll deduction under the loan type's
        ' deduction code, matching the payment recorded above.
        UpdateEmployeeMonthlyPayrollDeduction(Employee, MonthlyPayroll, PayrollMonth.PayMonth, PayrollMonth.PayMonth,
                                              Installment.Loan.LoanType.DeductionCode, RemainingInstallmentAmount, Decimal.Zero, Decimal.Zero,
                                              Decimal.Zero, False)
        ' Changes are saved after each installment. With Commit True, a failure on a later
        ' installment leaves the earlier payments and deductions stored.
        SaveChanges(Commit)

    End Sub

    ''' <summary>
    ''' Gets the active loans of an employee that still have a remaining amount
    ''' </summary>
    ''' <param name="ClusterCode">Cluster code</param>
    ''' <param name="PropertyCode">Property code</param>
    ''' <param name="EmployeeNumber">Number of employee</param>
    ''' <returns>Active unpaid loans of the employee</returns>
    Private Function GetActiveUnpaidEmployeeLoans(ByVal ClusterCode As String,
                                                  ByVal PropertyCode As String,
                                                  ByVal EmployeeNumber As String) As IQueryable(Of Loan)
        Dim LoanPersistence As LoanPrst = New LoanPrst(DataContext)

        ' Loans with no RemainingAmount, a zero or negative RemainingAmount, or Active False are
        ' excluded. The query is deferred until the caller enumerates it.
        Return (From Loan In LoanPersistence.GetAll
                Where Loan.ClusterCode = ClusterCode _
                        AndAlso Loan.PropertyCode = PropertyCode _
                        AndAlso Loan.EmployeeNumber = EmployeeNumber _
                        AndAlso Loan.RemainingAmount.HasValue _
                        AndAlso Loan.RemainingAmount.Value > 0 _
                        AndAlso Loan.Active
               )

    End Function

    ''' <summary>
    ''' Validate the loan payment insertion
    ''' </summary>
    ''' <param name="LoanPayment">Loan Payment</param>
    Private Sub ValidateInsertLoanPayment(ByVal LoanPayment As LoanPayment)

        ' The required codes are checked first, so the duplicate lookup never runs with an empty
        ' cluster or property code.
        ValidateLoanPayment(LoanPayment)

        ' A payment is a duplicate when cluster, property, loan, installment number and payment
        ' number all match an existing one.
        Dim DuplicateLoanPayment As LoanPayment = GetLoanPayment(LoanPayment.ClusterCode, LoanPayment.PropertyCode, LoanPayment.LoanID, _
                                                                 LoanPayment.InstallmentNumber, LoanPayment.PaymentNumber)

        If DuplicateLoanPayment IsNot Nothing Then
            Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of LoanPayment, Integer)(Function(X) X.PaymentNumber))
        End If


    End Sub

    ''' <summary>
    ''' Validates the various properties of the Entity
    ''' </summary>
    ''' <param name="LoanPayment">Entity to validate</param>
    Private Sub ValidateLoanPayment(ByVal LoanPayment As LoanPayment)

        If String.IsNullOrEmpty(LoanPayment.ClusterCode) Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of LoanPayment, String)(Function(x) x.ClusterCode))
        End If

        If String.IsNullOrEmpty(LoanPayment.PropertyCode) Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of LoanPayment, String)(Function(x) x.PropertyCode))
        End If

    End Sub

    ''' <summary>
    ''' Gets a list of LoanPayments of the Loan
    ''' </summary>
    ''' <returns>LoanPayments for a Loan otherwise Nothing</returns>
    Private Function GetLoanPayments(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanID As Integer) As IQueryable(Of LoanPayment)
        Dim LoanPaymentPersistence As LoanPaymentPrst = New LoanPaymentPrst(DataContext)

        Return From Entity In LoanPaymentPersistence.GetAll
               Where Entity.ClusterCode = ClusterCode _
                     AndAlso Entity.PropertyCode = PropertyCode _
                     AndAlso Entity.LoanID = LoanID

    End Function

    ''' <summary>
    ''' Gets a Loan Payment
    ''' </summary>
    ''' <returns>The Loan Payment if found otherwise Nothing</returns>
    Private Function GetLoanPayment(ByVal ClusterCode As String,
                                     ByVal PropertyCode As String,
                                     ByVal LoanID As Integer,
                                     ByVal InstallmentNumber As Integer,
                                     ByVal PaymentNumber As Integer) As LoanPayment


        ' SingleOrDefault returns Nothing when there is no match and throws if more than one
        ' payment shares this key.
        Return (From LoanPayment In GetLoanPayments(ClusterCode, PropertyCode, LoanID)
                Where LoanPayment.InstallmentNumber = InstallmentNumber _
                    AndAlso LoanPayment.PaymentNumber = PaymentNumber
        ).SingleOrDefault

    End Function

    ''' <summary>
    '''  Inserts a record for loan payment and adds the loan payments to the
    ''' collection of the loan installment
    ''' </summary>
    ''' <param name="LoanInstallment">Loan Installment</param>
    ''' <param name="PaymentDate">Date of Payment</param>
    ''' <param name="Paymonth">Payroll month of the payment</param>
    ''' <param name="PaymentAmount">Amount being paid to the installment</param>
    ''' <param name="IsCashPayment">True to reflect that the payment is deducted in cash not from the salary</param>
    ''' <param name="ApplyValidation">True to validate the payment before adding it</param>
    ''' <param name="Commit">Commit Changes</param>
    Private Sub InsertLoanPayment(ByVal LoanInstallment As LoanInstallment,
                                    ByVal PaymentDate As Date,
                                    ByVal Paymonth As String,
                                    ByVal PaymentAmount As Decimal,
                                    ByVal IsCashPayment As Boolean,
                                    ByVal ApplyValidation As Boolean,
                                    ByVal Commit As Boolean)

        Dim NewLoanPayment As New LoanPayment
        With NewLoanPayment
            .ClusterCode = LoanInstallment.ClusterCode
            .PropertyCode = LoanInstallment.PropertyCode
            .LoanID = LoanInstallment.LoanID
            .InstallmentNumber = LoanInstallment.InstallmentNumber
            .PaymentDate = PaymentDate
            .PayrollMonth = Paymonth
            .PaymentAmount = PaymentAmount
            .IsCashPayment = IsCashPayment
            ' The next number is one above the highest PaymentNumber already in this installment's
            ' LoanPayments collection. An empty collection gives 0 + 1 = 1, and payments 1, 2 and
            ' 3 give 4. Payments added earlier in the same run are counted because they were added
            ' to this collection.
            .PaymentNumber = (From LoanPayment In LoanInstallment.LoanPayments
                              Order By LoanPayment.PaymentNumber Descending
                              Select LoanPayment.PaymentNumber).FirstOrDefault() + 1
        End With

        If ApplyValidation Then
            ValidateInsertLoanPayment(NewLoanPayment)
        End If


        ' The payment is added only to the installment's collection and is stored when the caller
        ' saves the context.
        LoanInstallment.LoanPayments.Add(NewLoanPayment)

    End Sub

    ''' <summary>
    ''' Gets new payment from loan payment
    ''' </summary>
    ''' <param name="ClusterCode">Cluster code</param>
    ''' <param name="PropertyCode">Property code</param>
    ''' <param name="LoanID">ID of the loan</param>
    ''' <param name="InstallmentNumber">Loan installment number</param>
    ''' <returns>New loan payment number</returns>
    Private Function GetNewLoanPaymentNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanID As Integer, ByVal InstallmentNumber As Integer) As Integer
        ' The number is derived from the payments returned by GetLoanPayments for this
        ' installment, not from the installment's LoanPayments collection. With no matching
        ' payments, FirstOrDefault gives 0 and the result is 1.
        Dim NewPaymentNumber = (From LoanPayment In GetLoanPayments(ClusterCode, PropertyCode, LoanID)
                                Where LoanPayment.InstallmentNumber = InstallmentNumber
                                Order By LoanPayment.PaymentNumber Descending
                                Select LoanPayment.PaymentNumber).FirstOrDefault + 1

        Return NewPaymentNumber
    End Function

#End Region

#End Region


#End Region

#Region "Public"

#End Region


#End Region

End Class
End Namespace
