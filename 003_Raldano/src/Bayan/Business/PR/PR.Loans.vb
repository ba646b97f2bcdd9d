Imports Raldano.Bayan.Persistence.DBContext
Imports System.Data.Entity
Imports Raldano.Core.Framework.Persistence
Imports System.Data.Entity.Core.Objects
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Core.Framework.Entities
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.ST
Imports System.Data.Entity.Core
Imports System.Xml.Serialization
Imports Raldano.Bayan.Business.ST.Global
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Persistence


Namespace Bayan.Business.PR
Partial Public Class PR

    Inherits Raldano.Bayan.Base.BusinessManagerBase

    Implements IPR

    ''' <summary>
    ''' Gets the Loan Object.
    ''' </summary>
    ''' <param name="ClusterCode">Cluster Code.</param>
    ''' <param name="PropertyCode">Property Code.</param>
    ''' <param name="LoanID">Loan ID.</param>
    ''' <returns>Loan Object.</returns>
    Public Function GetLoan(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanID As Integer) As Entities.Loan Implements Interfaces.PR.IPR.GetLoan

        ' SingleOrDefault returns Nothing when no loan matches, and throws if the ID occurs more
        ' than once within the cluster and property.
        Return GetLoans(ClusterCode, PropertyCode).Where(Function(Loan) Loan.LoanID = LoanID).SingleOrDefault()

    End Function

    ''' <summary>
    ''' Gets the total Loan cash payments for the current month.
    ''' </summary>
    ''' <param name="ClusterCode">Cluster Code.</param>
    ''' <param name="PropertyCode">Property Code.</param>
    ''' <param name="LoanID">Loan ID.</param>
    ''' <returns>Total cash payment amount.</returns>
    Public Function GetTotalLoanCashPaymentInCurrentMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanID As Integer) As Decimal Implements Interfaces.PR.IPR.GetTotalLoanCashPaymentInCurrentMonth

        ' Sums to 0 when there are no cash payments this month.
        Dim Amount As Decimal = GetLoanCashPaymentsInCurrentMonth(ClusterCode, PropertyCode, LoanID).Select(Function(Payment) Payment.PaymentAmount).Sum()

        Return Amount

    End Function

#Region " Loan Installments Functions "


    ''' <summary>
    ''' Gets a List of calculated Loan Installments.
    ''' </summary>
    ''' <param name="ClusterCode">Cluster Code.</param>
    ''' <param name="PropertyCode">Property Code.</param>
    ''' <param name="EmployeeNumber">Employee Number.</param>
    ''' <param name="FirstInstallmentMonth">First Installment Month.</param>
    ''' <param name="LoanAmount">Loan Amount.</param>
    ''' <param name="MonthlyInstallmentAmount">Monthly Installment Amount.</param>
    ''' <returns>List of calculated Loan Installments.</returns>
    Public Function GetLoanScheduledInstallmentsByMonthlyAmount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal FirstInstallmentMonth As String, ByVal LoanAmount As Decimal, ByVal MonthlyInstallmentAmount As Decimal) As List(Of LoanInstallment) Implements IPR.GetLoanScheduledInstallmentsByMonthlyAmount

        Dim HRObj As HR.HR = New HR.HR(Me.DataContext)
        Dim InstallmentDecimals As Short = HRObj.GetEmployee(ClusterCode, PropertyCode, EmployeeNumber).Currency.CurrencyDecimals
        ' A MonthlyInstallmentAmount of zero throws DivideByZeroException here, before any
        ' installment is built.
        Dim LoanMonthsWithRemainingAmount As Decimal = Math.Round(LoanAmount / MonthlyInstallmentAmount, InstallmentDecimals)
        Dim LoanMonths As Decimal = Decimal.Truncate(LoanMonthsWithRemainingAmount)
        Dim LoanMonthsActualNumber As Integer = Convert.ToInt32(LoanMonthsWithRemainingAmount)

        ' Both amounts are rounded to the currency decimals before scheduling, so no installment
        ' carries more decimals than the employee's currency.
        MonthlyInstallmentAmount = Math.Round(MonthlyInstallmentAmount, InstallmentDecimals)
        LoanAmount = Math.Round(LoanAmount, InstallmentDecimals)

        Dim i As Integer = 1

        Dim LoanInstallments As List(Of LoanInstallment) = New List(Of LoanInstallment)()

        ' FirstInstallmentMonth must be "month/year" with numeric parts, because both parts are
        ' converted to integers. A missing slash or a non-numeric part throws.
        Dim nextMonth As Integer = FirstInstallmentMonth.Split("/")(0)
        Dim nextYear As Integer = FirstInstallmentMonth.Split("/")(1)

        Dim remainingAmount As Decimal = 0
        Dim loanAmountCpy As Decimal = LoanAmount
        ' Each pass schedules one full installment, or the remaining balance when less than a full
        ' one is left. For example, 1000 at 300 a month gives 300, 300, 300 and 100, and
        ' LoanAmount ends at -200. A LoanAmount of zero or less yields an empty list.
        While LoanAmount > 0

            If LoanAmount >= MonthlyInstallmentAmount Then
                LoanInstallments.Add(New LoanInstallment() With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .InstallmentNumber = i, .InstallmentPayrollMonth = nextMonth.ToString("00") + "/" + nextYear.ToString("00"), .InstallmentAmount = MonthlyInstallmentAmount, .PaidAmount = 0.0})
                remainingAmount = remainingAmount + MonthlyInstallmentAmount
            Else
                LoanInstallments.Add(New LoanInstallment() With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .InstallmentNumber = i, .InstallmentPayrollMonth = nextMonth.ToString("00") + "/" + nextYear.ToString("00"), .InstallmentAmount = LoanAmount, .PaidAmount = 0.0})
                remainingAmount = remainingAmount + LoanAmount
            End If

            i = i + 1

            'Calculating the next installment's PayrollMonth
            nextMonth = nextMonth + 1
            ' Month 12 rolls over to month 1 of the next year. Formatting with "00" keeps a
            ' two-digit year at two digits but does not shorten a four-digit year.
            If nextMonth > 12 Then
                nextYear = nextYear + 1
                nextMonth = 1
            End If
            LoanAmount = LoanAmount - MonthlyInstallmentAmount

        End While

        If remainingAmount < loanAmountCpy Then
            Dim loanInst = LoanInstallments.Last()
            loanInst.InstallmentAmount = loanInst.InstallmentAmount + (LoanAmount - remainingAmount)
        End If

        Return LoanInstallments

    End Function

    ''' <summary>
    ''' Gets a List of calculated Loan Installments.
    ''' </summary>
    ''' <param name="ClusterCode">Cluster Code.</param>
    ''' <param name="PropertyCode">Property Code.</param>
    ''' <param name="EmployeeNumber">Employee Number.</param>
    ''' <param name="FirstInstallmentMonth">First Installment Month.</param>
    ''' <param name="LoanAmount">Loan Amount.</param>
    ''' <param name="LoanMonths">Loan Months.</param>
    ''' <returns>List of calculated Loan Installments.</returns>
    Public Function GetLoanScheduledInstallmentsByLoanMonths(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal FirstInstallmentMonth As String, ByVal LoanAmount As Decimal, ByVal LoanMonths As Integer) As List(Of LoanInstallment) Implements IPR.GetLoanScheduledInstallmentsByLoanMonths

        Dim LoanInstallments As List(Of LoanInstallment) = New List(Of LoanInstallment)()

        Dim HRObj As HR.HR = New HR.HR(Me.DataContext)
        Dim InstallmentDecimals As Short = HRObj.GetEmployee(ClusterCode, PropertyCode, EmployeeNumber).Currency.CurrencyDecimals
        ' Dividing by a LoanMonths of zero throws DivideByZeroException. The even share is rounded
        ' to the employee's currency decimals, and the last installment absorbs the rounding gap.
        ' For example, 1000 over 3 months at 2 decimals gives 333.33, 333.33 and 333.34.
        Dim InstallmentAmount As Decimal = Math.Round(LoanAmount / New Decimal(LoanMonths), InstallmentDecimals)

        ' The first installment keeps FirstInstallmentMonth exactly as passed, while later months
        ' are rebuilt with two-digit zero padding.
        LoanInstallments.Add(New LoanInstallment() With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .InstallmentNumber = 1, .InstallmentPayrollMonth = FirstInstallmentMonth, .InstallmentAmount = InstallmentAmount, .PaidAmount = 0.0})

        Dim nextMonth As Integer = FirstInstallmentMonth.Split("/")(0)
        Dim nextYear As Integer = FirstInstallmentMonth.Split("/")(1)

        Dim remainingAmount As Decimal = InstallmentAmount
        For i As Integer = 2 To LoanMonths

            'Calculating the next installment's PayrollMonth
            nextMonth = nextMonth + 1
            ' Same rollover as the monthly-amount schedule: after month 12 comes month 1 of the
            ' next year.
            If nextMonth > 12 Then
                nextYear = nextYear + 1
                nextMonth = 1
            End If

            ' When LoanMonths is 2 or more, only the last installment takes LoanAmount minus what
            ' is already scheduled, so the installments sum to LoanAmount exactly. With LoanMonths
            ' of 1 the only installment is the rounded share.
            LoanInstallments.Add(New LoanInstallment() With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .InstallmentNumber = i, .InstallmentPayrollMonth = nextMonth.ToString("00") + "/" + nextYear.ToString("00"), .InstallmentAmount = If(i = LoanMonths, LoanAmount - remainingAmount, InstallmentAmount), .PaidAmount = 0.0})

            If i = LoanMonths Then
                remainingAmount += (LoanAmount - remainingAmount)
            Else
                remainingAmount += InstallmentAmount
            End If

        Next

        Return LoanInstallments

    End Function

#End Region

    ''' <summary>
    ''' Validates the Loan Amount is less than the employee total remaining loan installments' amount.
    ''' </summary>
    ''' <param name="ClusterCode">Cluster Code.</param>
    ''' <param name="PropertyCode">Property Code.</param>
    ''' <param name="EmployeeNumber">Employee Number.</param>
    ''' <param name="LoanAmount">Edited Loan Amount.</param>
    Public Sub ValidateEmployeeLoanAmount(ClusterCode As String, PropertyCode As String, ByVal EmployeeNumber As String, ByVal LoanAmount As Decimal) Implements IPR.ValidateEmployeeLoanAmount

        ValidateEmployeeLoanAmount(ClusterCode, PropertyCode, EmployeeNumber, LoanAmount, 0)

    End Sub

    ''' <summary>
    ''' Deletes a Loan record.
    ''' </summary>
    Public Sub DeleteLoan(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanID As Integer) Implements Interfaces.PR.IPR.DeleteLoan

        Dim Loan As Loan = GetLoan(ClusterCode, PropertyCode, LoanID)

        ' A missing loan is reported as EntityInUseException rather than being ignored.
        If (Loan Is Nothing) Then
            Throw New EntityInUseException
        End If

        ' If ValidateDeleteLoan throws, neither the loan nor its installments or payments have
        ' been changed yet.
        ValidateDeleteLoan(Loan)

        Dim LoanInstallment As LoanInstallment

        '*** Delete Loan Installment Cash Payments.
        For Each LoanInstallment In Loan.LoanInstallments.ToList()
            ' Payments are cleared per installment before the installments themselves are cleared,
            ' and only then is the loan deleted, so removal runs from the bottom of the graph up.
            LoanInstallment.LoanPayments.Clear()
        Next

        Loan.LoanInstallments.Clear()

        Dim LoanPrst As LoanPrst = New LoanPrst(Me.DataContext)
        LoanPrst.Delete(Loan, True)

    End Sub

#Region " Loan Cash Payment "

    ''' <summary>
    ''' Delete A Loan Cash Payment.
    ''' </summary>
    ''' <param name="LoanPayment">Loan Payment to be deleted.</param>
    ''' <param name="Commit">Perform whether Update or Commit.</param>
    Private Sub DeleteLoanCashPayment(ByVal LoanPayment As LoanPayment, ByVal Commit As Boolean)

        ' Only cash payments may be removed here; any other kind throws before anything changes.
        If (Not LoanPayment.IsCashPayment) Then
            Throw New OnlyCashPaymentCanbeDeletedException()
        End If

        With LoanPayment.LoanInstallment

            .LoanPayments.Remove(LoanPayment)
            ' The same PaymentAmount is subtracted from the installment and from its loan, keeping
            ' both PaidAmount totals in step.
            .PaidAmount = .PaidAmount - LoanPayment.PaymentAmount

            'Update Loan Installments' Paid Amount.
            .Loan.PaidAmount = .Loan.PaidAmount - LoanPayment.PaymentAmount

            Me.SaveChanges(Commit)

        End With

    End Sub

    ''' <summary>
    ''' Gets a list of Loan Cash Payments in the current month.
    ''' </summary>
    ''' <param name="ClusterCode">Cluster Code.</param>
    ''' <param name="PropertyCode">Property Code.</param>
    ''' <param name="LoanID">Loan ID.</param>
    ''' <returns>List of Loan Cash Payments in the current month.</returns>
    Private Function GetLoanCashPaymentsInCurrentMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanID As Integer) As List(Of LoanPayment)

        '*** Get Current Month.
        Dim CurrentMonth As String = GetCurrentPayrollMonth(ClusterCode, PropertyCode).PayMonth

        ' Only cash payments whose PayrollMonth equals the current PayMonth exactly are counted.
        Return Me.GetLoanPayments(ClusterCode, PropertyCode, LoanID).Where(Function(Payment) Payment.PayrollMonth = CurrentMonth AndAlso Payment.IsCashPayment).ToList()

    End Function

#End Region

    ''' <summary>
    ''' Gets a list of Loans.
    ''' </summary>
    ''' <param name="ClusterCode">Cluster Code.</param>
    ''' <param name="PropertyCode">Property Code.</param>
    ''' <returns>List of Loans.</returns>
    Private Function GetLoans(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Loan)

        Dim Prst As LoanPrst = New LoanPrst(Me.DataContext)

        ' Loan lookups in this class build on this filter, so results are always limited to one
        ' ClusterCode and PropertyCode.
        Return Prst.GetAll.Where(Function(x) x.ClusterCode = ClusterCode AndAlso x.PropertyCode = PropertyCode)

    End Function

    ''' <summary>
    ''' Gets new Loan ID.
    ''' </summary>
    ''' <returns>New Loan ID.</returns>
    Private Function GetNewLoanID(ByVal ClusterCode As String, ByVal PropertyCode As String) As Integer

        ' FirstOrDefault yields 0 when the cluster and property have no loans, so the first ID is
        ' 1. Otherwise the result is the highest existing ID plus one.
        Return (From Loan In GetLoans(ClusterCode, PropertyCode) Order By Loan.LoanID Descending Select Loan.LoanID).FirstOrDefault + 1

    End Function

    ''' <summary>
    ''' Gets a List Installments for a Loan.
    ''' </summary>
    ''' <param name="ClusterCode">Cluster Code.</param>
    ''' <param name="PropertyCode">Property Code.</param>
    ''' <param name="LoanID">Loan ID.</param>
    ''' <returns>List of installments.</returns>
    Private Function GetLoanInstallments(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanID As Integer) As IQueryable(Of LoanInstallment)

        Dim Prst As LoanInstallmentsPrst = New LoanInstallmentsPrst(Me.DataContext)

        Return Prst.GetAll().Where(Function(x) x.ClusterCode = ClusterCode AndAlso x.PropertyCode = PropertyCode AndAlso x.LoanID = LoanID)

    End Function

    ''' <summary>
    ''' Gets a Loan Installment Object.
    ''' </summary>
    ''' <param name="ClusterCode">Cluster Code.</param>
    ''' <param name="PropertyCode">Property Code.</param>
    ''' <param name="LoanID">Loan ID.</param>
    ''' <param name="InstallmentNumber">Installment Number.</param>
    ''' <returns>Loan Installment Object.</returns>
    Private Function GetLoanInstallment(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoanID As Integer, ByVal InstallmentNumber As Integer) As LoanInstallment

        ' Returns Nothing when the installment number is absent, and throws if it occurs more than
        ' once for the loan.
        Return GetLoanInstallments(ClusterCode, PropertyCode, LoanID).Where(Function(x) x.InstallmentNumber = InstallmentNumber).SingleOrDefault()

    End Function

#Region " Loan Payments "

    ''' <summary>
    ''' Processes the Cash Payment for the Loan.
    ''' </summary>
    ''' <param name="Loan">Loan object.</param>
    ''' <param name="PaymentDate">Cash Payment Date.</param>
    ''' <param name="PaymentAmount">Cash Payment Amount.</param>
    ''' <param name="Commit">Whether to commit or not.</param>
    Private Sub ProcessLoanCashPayment(ByVal Loan As Loan, ByVal PaymentDate As Date, ByVal PaymentAmount As Decimal, ByVal Commit As Boolean)

        '*** Get Active Unpaid Employee Loans.
        Dim EmployeeLoans As List(Of Loan) = Me.GetActiveUnpaidEmployeeLoans(Loan.ClusterCode, Loan.PropertyCode, Loan.EmployeeNumber).ToList()

        '*** Get Current Payroll Month.
        Dim CurrentPayrollMonth As PayrollMonth = Me.GetCurrentPayrollMonth(Loan.ClusterCode, Loan.PropertyCode)

        ' Due installments are those with an unpaid balance whose InstallmentPayrollMonth is the
        ' current PayMonth or an earlier month, compared by year and then month.
        Dim RemainingLoanInstallmentAmount As Decimal
        Dim LoanInstallmentPaidAmount As Decimal

        '*** Loop through unpaid installments for the Loan that are in the current payroll month or earlier.
        Dim LoanUnpaidInstallments As List(Of LoanInstallment) = (From Installment In Loan.LoanInstallments
                                                                  Where Installment.InstallmentAmount > Installment.PaidAmount AndAlso PayrollMonthKey(Installment.InstallmentPayrollMonth) <= PayrollMonthKey(CurrentPayrollMonth.PayMonth)
                                                                  Order By Installment.InstallmentNumber
                                                                  Select Installment).ToList()

        '*** Add the remaining cash payment amount to the first unpaid installment.
        RemainingLoanInstallmentAmount = PaymentAmount
        ' The payment goes to due installments in installment-number order. Each one takes the
        ' smaller of the remaining payment and its outstanding balance. For example, 250 against
        ' three installments owing 100 each pays 100, 100 and 50, then stops.
        For Each Installment As LoanInstallment In LoanUnpaidInstallments

            '*** Loan Installment Amount - Loan Installment PaidAmount.
            LoanInstallmentPaidAmount = Installment.InstallmentAmount - Installment.PaidAmount

            '*** Check if Remaining Loan Installment Amount is greater than Unpaid Loan Installment Amount.
            If RemainingLoanInstallmentAmount > LoanInstallmentPaidAmount Then

                '*** The remaining payment amount exceeds for this installment, therefore, other installments will be paid with the same remaining amount.
                LoanInstallmentPaidAmount = LoanInstallmentPaidAmount

            Else

                '*** All the remaining amount will go to the current installment.
                LoanInstallmentPaidAmount = RemainingLoanInstallmentAmount

            End If

            '*** Add the loan amount to the installment paid amount.
            Installment.PaidAmount = Installment.PaidAmount + LoanInstallmentPaidAmount

            '*** Reduce the loan amount from the remaining loan installment amount.
            RemainingLoanInstallmentAmount = RemainingLoanInstallmentAmount - LoanInstallmentPaidAmount

            '*** Get new installment payment id.
            Dim newInstallmentPaymentId As Integer = Installment.LoanPayments.OrderByDescending(Function(lp) lp.InstallmentPaymentID).Select(Function(lp) lp.InstallmentPaymentID).FirstOrDefault() + 1

            '*** Insert the Loan Payment record if the paid amount is greater than Zero.
            If (LoanInstallmentPaidAmount > 0) Then
                ' Only a positive share is recorded, so an installment that takes nothing gets no
                ' payment row.
                Me.InsertLoanPayment(Installment, PaymentDate, CurrentPayrollMonth.PayMonth, LoanInstallmentPaidAmount, True, False, Commit)
            End If

            '*** Break if the remaining amount has been fully exhausted.
            If (RemainingLoanInstallmentAmount <= 0) Then
                ' When the payment exceeds everything due, the loop ends with the excess not
                ' applied to any installment. A zero payment, or one with no due installments,
                ' records nothing.
                Exit For
            End If

        Next

    End Sub

    ''' <summary>
    ''' Converts a "month/year" payroll month into a sortable number.
    ''' </summary>
    ''' <param name="PayMonth">Payroll month as "month/year".</param>
    ''' <returns>Year times 12 plus month.</returns>
    Private Function PayrollMonthKey(ByVal PayMonth As String) As Integer

        Dim Parts As String() = PayMonth.Split("/"c)
        Return Convert.ToInt32(Parts(1)) * 12 + Convert.ToInt32(Parts(0))

    End Function


#End Region

End Class

End Namespace
