' Bayan PR helpers for the medical insurance deduction and shares, and the messages log, which the other Bayan
' PR files call; they follow the Daltedex line's PR in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Core
Imports Raldano.Bayan.Entities.Extensions.Views.HR

Namespace Bayan.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' Works out the employee's and employer's medical insurance amounts for one payroll month
        ''' and posts them under the property's significant deduction for "MDI". Any failure inside
        ''' is rethrown as a PayrollCalculationException that carries the lexicon text for this
        ''' method and the inner exception's message when there is one, else the exception's own
        ''' message.
        ''' </summary>
        Private Sub CalculateEmployeeMedicalInsuranceDeduction(Employee As Entities.Employee, MonthlyPayroll As Entities.MonthlyPayroll, PayrollMonth As Entities.PayrollMonth,
                                                              PayrollCalculationMode As Constants.PayrollCalculationModes, MonthDaysModeCode As String,
                                                              DeductionMinimumDays As Integer?, Commit As Boolean)
            Try
                Dim CalculatedDays As Decimal = 0
                Dim DeductionCode = GetST().GetPropertySignificantDeduction(Employee.ClusterCode, Employee.PropertyCode, "MDI").Deduction
                Dim PayrollMonthWorkDays = MonthlyPayroll.MonthPayrollDays.GetValueOrDefault
                Dim PaymentDurationCode = MonthlyPayroll.EmployeeType.PaymentDurationCode
                Dim EmployeeMedicalDeduction As Decimal
                Dim EmployerMedicalDeduction As Decimal
                Dim TransactionCurrencyCode As String
                Dim Decimals As Integer
                ' Nothing is posted when the employee is not an MI member, when SuspnededEmployee
                ' is set, or when the payment duration code is "H".
                If Employee.MIMember = False OrElse (SuspnededEmployee Or PaymentDurationCode = "H") Then Exit Sub
                TransactionCurrencyCode = MonthlyPayroll.CurrencyCode
                Decimals = GetST().GetCurrency(TransactionCurrencyCode).CurrencyDecimals
                ' Duration code "D" counts the payroll's TotalDays. Any other code counts
                ' MonthPayrollDays, which falls to 0 when it is null.
                If PaymentDurationCode = "D" Then
                    CalculatedDays = CDec(MonthlyPayroll.TotalDays)
                Else
                    CalculatedDays = PayrollMonthWorkDays
                End If
                ' Under month-days mode "4" the APVOFDays are taken off the counted days, so 30
                ' counted days with 4 APVOF days leaves 26.
                If MonthDaysModeCode = "4" Then
                    CalculatedDays -= MonthlyPayroll.APVOFDays.GetValueOrDefault
                End If
                ' A null minimum never skips the employee. With a minimum of 10, an employee with
                ' 8 counted days gets no deduction at all, for either share.
                If DeductionMinimumDays IsNot Nothing AndAlso CalculatedDays < DeductionMinimumDays Then Exit Sub
                EmployeeMedicalDeduction = CDec(Employee.MIEmployeeShare)
                EmployerMedicalDeduction = CDec(Employee.MIEmployerShare)
                ' If the deduction is flagged as not affected by working days, the full stored
                ' shares are charged, only rounded to the currency's decimals. Otherwise each
                ' share goes through GetCalculatedAmount with the counted days, the month's
                ' calendar days, the payroll days and the currency's decimals.
                If DeductionCode.NotAffectedbyWorkingDays = True Then
                    EmployeeMedicalDeduction = Math.Round(EmployeeMedicalDeduction, Decimals)
                    EmployerMedicalDeduction = Math.Round(EmployerMedicalDeduction, Decimals)
                Else
                    'Calculate Employee MI Deduction Amount
                    EmployeeMedicalDeduction = GetST().GetCalculatedAmount(PayrollCalculationMode, CalculatedDays,
                                                                           EmployeeMedicalDeduction,
                                                                           PayrollMonth.MonthCalendarDays,
                                                                           PayrollMonthWorkDays, True, Decimals)
                    'Calculate Employeer MI Deduction Amount
                    EmployerMedicalDeduction = GetST().GetCalculatedAmount(PayrollCalculationMode, CalculatedDays,
                                                                           EmployerMedicalDeduction,
                                                                           PayrollMonth.MonthCalendarDays,
                                                                           PayrollMonthWorkDays, True, Decimals)
                End If

                ' The deduction row is written when either share is above zero, so an
                ' employer-only share is still posted. The counted days are passed along with the
                ' two amounts.
                If EmployeeMedicalDeduction > 0 Or EmployerMedicalDeduction > 0 Then
                    UpdateEmployeeMonthlyPayrollDeduction(Employee, MonthlyPayroll, PayrollMonth.PayMonth, PayrollMonth.PayMonth,
                                   DeductionCode.DeductionCode, EmployeeMedicalDeduction, EmployerMedicalDeduction, 0, CalculatedDays, Commit)
                End If
            Catch Ex As Exception
                Throw New Entities.Extensions.PayrollCalculationException(
                    New Entities.Extensions.AnonymousTypes.SystemLexicon("CalculateEmployeeMedicalInsuranceDeduction").LexiconValue,
                    If(Ex.InnerException Is Nothing, Ex.Message, Ex.InnerException.Message))
            End Try
        End Sub
        ''' <summary>
        ''' Deletes every log entry of the cluster and property without committing each one, then
        ''' makes a single SaveChanges call that honours Commit. ToList reads all the entries first,
        ''' so the query is not enumerated while rows are being deleted.
        ''' </summary>
        Private Sub ClearMessagesLog(ClusterCode As String, PropertyCode As String, Commit As Boolean)
            Dim MessagesLog = GetMessagesLog(ClusterCode, PropertyCode).ToList()
            For Each Message In MessagesLog
                DeleteMessagesLog(Message, False)
            Next
            SaveChanges(Commit)
        End Sub
        ''' <summary>
        ''' Looks at the employee's active loans that still have a remaining amount. It takes their
        ''' installments due in this payroll month that are not fully paid, and drops every non-cash
        ''' payment from each such installment's LoanPayments collection. Nothing is saved here, so
        ''' the removals only take effect when the context is saved later.
        ''' </summary>
        Private Sub ClearNonCashLoanPayments(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth)
            Dim Loans = GetActiveUnpaidEmployeeLoans(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber).SelectMany(Function(y) y.LoanInstallments)
            ' An installment of 500 with 500 paid has a remaining amount of 0 and is skipped. With
            ' 300 paid it has 200 remaining and is kept.
            Dim Installments = From Installment In Loans
                               Let RemainingAmount = Installment.InstallmentAmount - Installment.PaidAmount
                               Where Installment.InstallmentPayrollMonth = PayrollMonth.PayMonth AndAlso
                                   RemainingAmount > 0
                               Select Installment
            For Each Installment In Installments.ToList()
                ' Bayan marks a cash payment with IsCashPayment. Cash payments are kept.
                Dim LoanPayments = Installment.LoanPayments.Where(
                    Function(y) Not y.IsCashPayment).ToList()

                For Each LoanPayment In LoanPayments
                    Installment.LoanPayments.Remove(LoanPayment)
                Next
            Next
        End Sub
        ''' <summary>
        ''' Builds the log entry from the given keys and text. It checks the required fields and the
        ''' duplicate key, then inserts it through MessagesLogPrst, which honours Commit.
        ''' </summary>
        Private Sub InsertMessagesLog(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, MessageTypeCode As String,
                                      MessageDescription As String, Commit As Boolean)
            Dim Message = New Entities.MessagesLog() With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode,
                                                           .EmployeeNumber = EmployeeNumber, .MessageTypeCode = MessageTypeCode,
                                                           .MessageDescription = MessageDescription}
            ValidateInsertMessagesLog(Message)
            Dim prst = New Persistence.DBContext.MessagesLogPrst(DataContext)
            prst.Insert(Message, Commit)
        End Sub
        ''' <summary>
        ''' Recomputes the shares through HR from the employee's medical insurance details and
        ''' stores them on the employee. These stored shares are the ones that
        ''' CalculateEmployeeMedicalInsuranceDeduction later reads. Errors are wrapped the same way
        ''' as in that method.
        ''' </summary>
        Private Sub RecalculateEmployeeMedicalInsuranceShares(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, Commit As Boolean)
            Dim EmployeeShare As Decimal
            Dim EmployerShare As Decimal
            Try
                GetEmployeeCalculatedMedicalInsuranceShares(Employee, PayrollMonth, EmployeeShare, EmployerShare)
                UpdateEmployeeMedicalInsuranceShares(Employee, EmployeeShare, EmployerShare, Commit)
            Catch Ex As Exception
                Throw New Entities.Extensions.PayrollCalculationException(
                    New Entities.Extensions.AnonymousTypes.SystemLexicon("RecalculateEmployeeMedicalInsuranceShares").LexiconValue,
                    If(Ex.InnerException IsNot Nothing, Ex.InnerException.Message, Ex.Message))
            End Try
        End Sub

        Private Sub DeleteMessagesLog(MessagesLog As Entities.MessagesLog, Commit As Boolean)
            ValidateDeleteMessagesLog(MessagesLog)
            Dim prst = New Persistence.DBContext.MessagesLogPrst(DataContext)
            prst.Delete(MessagesLog, Commit)
        End Sub

        Private Sub GetEmployeeCalculatedMedicalInsuranceShares(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth,
                                                                ByRef EmployeeShare As Decimal, ByRef EmployerShare As Decimal)
            Dim MedicalInsuranceDetails = New Entities.Extensions.Views.HR.EmployeeProfile.MedicalInsuranceDetails()
            MedicalInsuranceDetails = GetHR().GetEmployeeMedicalInsuranceDetailsView(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber)
            ' HR fills EmployeeShare and EmployerShare through the ByRef parameters, so the caller
            ' receives them without a return value.
            GetHR().GetEmployeeCalculatedMedicalInsuranceShares(MedicalInsuranceDetails, EmployeeShare, EmployerShare)
        End Sub

        Private Function GetMessagesLog(ClusterCode As String, PropertyCode As String) As IQueryable(Of Entities.MessagesLog)
            Return New Persistence.DBContext.MessagesLogPrst(DataContext).GetAll().Where(Function(X) X.ClusterCode = ClusterCode AndAlso X.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' Overwrites both stored shares on the employee, then saves or defers according to Commit.
        ''' </summary>
        Private Sub UpdateEmployeeMedicalInsuranceShares(Employee As Entities.Employee, EmployeeShare As Decimal, EmployerShare As Decimal, Commit As Boolean)
            Employee.MIEmployeeShare = EmployeeShare
            Employee.MIEmployerShare = EmployerShare
            SaveChanges(Commit)
        End Sub

        Private Sub ValidateInsertMessagesLog(MessageLog As Entities.MessagesLog)
            ValidateMessageLog(MessageLog)
            ' The duplicate check uses the full key of cluster, property, employee, message type
            ' and MessageID. A match throws DuplicateKeyException naming MessageID.
            Dim Message = GetMessageLog(MessageLog.ClusterCode, MessageLog.PropertyCode, MessageLog.EmployeeNumber, MessageLog.MessageTypeCode, MessageLog.MessageID)
            If Message IsNot Nothing Then Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of Entities.MessagesLog, Integer)(Function(x) x.MessageID))
        End Sub

        Private Function GetMessageLog(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, MessageTypeCode As String, MessageID As Integer) As Entities.MessagesLog
            Dim Messages = GetMessagesLog(ClusterCode, PropertyCode)
            ' SingleOrDefault gives Nothing when no entry matches and throws when more than one
            ' entry matches.
            Return (From Message In Messages Where Message.EmployeeNumber = EmployeeNumber AndAlso Message.MessageTypeCode = MessageTypeCode AndAlso
                    Message.MessageID = MessageID).SingleOrDefault
        End Function

        ''' <summary>
        ''' There are no checks here, so DeleteMessagesLog goes straight on to delete whatever entry
        ''' it is given.
        ''' </summary>
        Private Sub ValidateDeleteMessagesLog(MessagesLog As Entities.MessagesLog)
        End Sub

        Private Sub ValidateMessageLog(MessageLog As Entities.MessagesLog)
            ' String.IsNullOrEmpty treats an empty code as missing, the same as a null one. The
            ' four fields are checked in order, and only the first one that is missing is
            ' reported.
            If String.IsNullOrEmpty(MessageLog.ClusterCode) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Entities.MessagesLog, String)(Function(X) X.ClusterCode))
            If String.IsNullOrEmpty(MessageLog.PropertyCode) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Entities.MessagesLog, String)(Function(X) X.PropertyCode))
            If String.IsNullOrEmpty(MessageLog.EmployeeNumber) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Entities.MessagesLog, String)(Function(X) X.EmployeeNumber))
            If String.IsNullOrEmpty(MessageLog.MessageTypeCode) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Entities.MessagesLog, String)(Function(X) X.MessageTypeCode))
        End Sub

    End Class

End Namespace
