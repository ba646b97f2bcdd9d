' Computes one employee's monthly payroll figures for a payroll month and writes them onto the
' MonthlyPayroll record: the actual basic salary, the due salary, the bank transfer rows for net
' salary, and the social security deduction with its optional returned allowance. Salary amounts
' come from the casual sheet for payment duration "D", the labor sheet for "H", and otherwise from
' prorating BasicSalary through GetST().GetCalculatedAmount; results are then rounded to the
' currency's decimals. For "D" and "H", due salary copies ActualBasicSalary, so the actual basic
' salary must be calculated first for the same record. Each Calculate method checks the
' class-level SuspnededEmployee flag first. Each one also wraps any failure in a
' PayrollCalculationException that carries a lexicon title and the innermost available message.
Imports System.Transactions
Imports Raldano.Core
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.PR
    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

#Region "Calculate Employee Actual Basic Salary"

        ''' <summary>
        ''' Sets ActualBasicSalary from the source its payment duration code selects, then saves.
        ''' Casual and labor employees take the sheet's TotalPay as is, and other employees get
        ''' BasicSalary prorated by PaidDays.
        ''' </summary>
        Private Sub CalculateEmployeeActualBasicSalary(
                                        ByVal Employee As Employee,
                                        ByVal PayrollMonth As PayrollMonth,
                                        ByVal EmployeeMonthlyPayroll As MonthlyPayroll,
                                        ByVal Commit As Boolean)
            Try
                ' A missing employee ends the method before any payroll field is written or saved.
                If Employee Is Nothing Then Exit Sub

                Dim EmployeeNewBasicSalary As Decimal = 0
                ' The main setup for the employee's cluster and property supplies
                ' PayrollCalculationModeID, which decides how GetCalculatedAmount prorates in the
                ' Case Else branch.
                Dim MainSetup As MainSetup = GetST().GetMainSetup(Employee.ClusterCode, Employee.PropertyCode)

                ' A suspended employee is not skipped. ActualBasicSalary is still overwritten with
                ' 0 and saved, which clears any value from an earlier run.
                If SuspnededEmployee = True _
                Then
                    EmployeeNewBasicSalary = 0
                Else
                    Select Case Employee.EmployeeType.PaymentDurationCode
                        Case "D"
                            If Not EmployeeMonthlyPayroll Is Nothing _
                            AndAlso Not EmployeeMonthlyPayroll.MonthlyPayrollCasualSheet Is Nothing _
                            Then
                                ' If the casual sheet is missing, the amount stays 0, and a null
                                ' TotalPay also gives 0 through GetValueOrDefault.
                                EmployeeNewBasicSalary = EmployeeMonthlyPayroll.MonthlyPayrollCasualSheet.TotalPay.GetValueOrDefault
                            End If

                        Case "H"
                            If Not EmployeeMonthlyPayroll Is Nothing _
                            AndAlso Not EmployeeMonthlyPayroll.MonthlyPayrollLaborSheet Is Nothing _
                            Then
                                ' Same rule as the casual sheet: a missing labor sheet or a null
                                ' TotalPay leaves the amount at 0.
                                EmployeeNewBasicSalary = EmployeeMonthlyPayroll.MonthlyPayrollLaborSheet.TotalPay.GetValueOrDefault
                            End If

                        Case Else
                            ' Monthly-style employees are prorated on PaidDays against calendar
                            ' days and payroll days, with null day counts and salary treated as 0.
                            EmployeeNewBasicSalary =
                                                    GetST().GetCalculatedAmount(
                                                                                MainSetup.PayrollCalculationModeID,
                                                                                EmployeeMonthlyPayroll.PaidDays.GetValueOrDefault,
                                                                                EmployeeMonthlyPayroll.BasicSalary.GetValueOrDefault,
                                                                                PayrollMonth.MonthCalendarDays,
                                                                                EmployeeMonthlyPayroll.MonthPayrollDays.GetValueOrDefault,
                                                                                True, Employee.Currency.CurrencyDecimals)
                    End Select
                End If

                ' Rounding is to the employee currency's decimals with midpoint away from zero.
                ' For example, 1234.565 with 2 decimals becomes 1234.57, where the default
                ' banker's rounding would give 1234.56.
                EmployeeMonthlyPayroll.ActualBasicSalary =
                           Math.Round(EmployeeNewBasicSalary,
                                      Employee.Currency.CurrencyDecimals,
                                      MidpointRounding.AwayFromZero)

                ' The Commit flag is passed straight to SaveChanges, so the caller controls
                ' whether this write is committed now.
                Me.SaveChanges(Commit)
            Catch ex As Exception
                ' Only message text survives the rethrow. It is the inner exception's message when
                ' there is one, otherwise the caught exception's own, and the lexicon entry named
                ' after this method supplies the first argument.
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeActualBasicSalary").LexiconValue,
                                                      If(ex.InnerException Is Nothing,
                                                         ex.Message,
                                                         ex.InnerException.Message))
            End Try
        End Sub

#End Region

#Region "Calculate Employee Due Salary"

        ''' <summary>
        ''' Sets DueSalary on the payroll record. Casual and labor employees copy ActualBasicSalary,
        ''' so CalculateEmployeeActualBasicSalary must already have run for them. Other employees
        ''' prorate BasicSalary on DueDays instead of PaidDays.
        ''' </summary>
        Private Sub CalculateEmployeeDueSalary(
                                    ByVal Employee As Employee,
                                    ByVal PayrollMonth As PayrollMonth,
                                    ByVal EmployeeMonthlyPayroll As MonthlyPayroll,
                                    ByVal Commit As Boolean)
            Try
                Dim EmployeeNewDueSalary As Decimal = 0
                Dim MainSetup As MainSetup = GetST().GetMainSetup(Employee.ClusterCode, Employee.PropertyCode)

                ' As with actual basic salary, a suspended employee gets DueSalary written as 0
                ' rather than left unchanged.
                If SuspnededEmployee = True _
                Then
                    EmployeeNewDueSalary = 0
                Else
                    Select Case Employee.EmployeeType.PaymentDurationCode
                        Case "D", "H"
                            If Not EmployeeMonthlyPayroll Is Nothing Then
                                ' A null ActualBasicSalary reads as 0, so calling this before the
                                ' actual basic salary step yields a zero due salary for "D" and
                                ' "H".
                                EmployeeNewDueSalary = EmployeeMonthlyPayroll.ActualBasicSalary.GetValueOrDefault
                            End If

                        Case Else
                            ' This is the same proration call as the actual basic salary step, but
                            ' it uses DueDays. With equal BasicSalary, the two results differ only
                            ' through PaidDays versus DueDays.
                            EmployeeNewDueSalary =
                                                    GetST().GetCalculatedAmount(
                                                                                MainSetup.PayrollCalculationModeID,
                                                                                EmployeeMonthlyPayroll.DueDays.GetValueOrDefault,
                                                                                EmployeeMonthlyPayroll.BasicSalary.GetValueOrDefault,
                                                                                PayrollMonth.MonthCalendarDays,
                                                                                EmployeeMonthlyPayroll.MonthPayrollDays.GetValueOrDefault,
                                                                                True, Employee.Currency.CurrencyDecimals)
                    End Select
                End If

                ' Same away-from-zero rounding to currency decimals as ActualBasicSalary, so both
                ' stored figures share precision.
                EmployeeMonthlyPayroll.DueSalary =
                            Math.Round(EmployeeNewDueSalary,
                                       Employee.Currency.CurrencyDecimals,
                                       MidpointRounding.AwayFromZero)

                Me.SaveChanges(Commit)
            Catch ex As Exception
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeDueSalary").LexiconValue,
                                                      If(ex.InnerException Is Nothing,
                                                         ex.Message,
                                                         ex.InnerException.Message))
            End Try
        End Sub

#End Region

#Region "Calculate Employee Salary Transfers"

        ''' <summary>
        ''' Handles only the termination-branch path. A positive remaining amount becomes one
        ''' transfer row to the termination branch. A negative amount is logged and not transferred,
        ''' and exactly zero does nothing at all.
        ''' </summary>
        Private Sub InsertSalaryTransferForTerminatedEmployees(
                                                ByVal Employee As Employee,
                                                ByVal PayrollMonth As PayrollMonth,
                                                ByVal EmployeeMonthlyPayroll As MonthlyPayroll,
                                                ByVal RemainingSalary As Decimal,
                                                ByVal TerminationBankBranchCode As String,
                                                ByVal Commit As Boolean)
            'Put RemainingSalary in one row with termination bank branch code in MonthlyPayrollBankTransfer
            If RemainingSalary > 0 Then
                Dim MonthlyPayrollBankTransfer As MonthlyPayrollBankTransfer

                ' Each key field set below is one of the five that
                ' ValidateMonthlyPayrollBankTransfer requires, so a Nothing or empty branch code
                ' makes the insert throw RequiredFieldException.
                MonthlyPayrollBankTransfer = New MonthlyPayrollBankTransfer

                MonthlyPayrollBankTransfer.ClusterCode = Employee.ClusterCode
                MonthlyPayrollBankTransfer.PropertyCode = Employee.PropertyCode
                MonthlyPayrollBankTransfer.PayMonth = PayrollMonth.PayMonth
                MonthlyPayrollBankTransfer.EmployeeNumber = Employee.EmployeeNumber
                MonthlyPayrollBankTransfer.BankBranchCode = TerminationBankBranchCode
                MonthlyPayrollBankTransfer.TransferAmount = RemainingSalary

                ' The insert is not committed here. Persistence is left to the SaveChanges call in
                ' the calling Calculate method.
                InsertMonthlyPayrollBankTransfer(MonthlyPayrollBankTransfer, False)
                ' The branch is recorded on the payroll record only when a transfer row was
                ' actually inserted.
                EmployeeMonthlyPayroll.BankBranchCode = TerminationBankBranchCode
            ElseIf RemainingSalary < 0 Then
                ' For a negative amount, a message of type "N" with the lexicon text is logged
                ' against the employee, uncommitted, and the payroll BankBranchCode stays as the
                ' caller left it.
                InsertMessagesLog(Employee.ClusterCode,
                                       Employee.PropertyCode,
                                       Employee.EmployeeNumber,
                                       "N",
                                       New AnonymousTypes.SystemLexicon("NegativeSalarynotTransferred").LexiconValue,
                                       False)
            End If
        End Sub

        ''' <summary>
        ''' Returns a new in-memory list of the employee's bank entries whose IsActive is True, read
        ''' from the already loaded EmployeeBanks collection.
        ''' </summary>
        Private Function GetActiveEmployeeBanks(ByVal Employee As Employee) As List(Of EmployeeBank)
            'Get Active EmployeeBanks list
            Dim ActiveEmpBanksList As List(Of EmployeeBank) = _
                      Employee.EmployeeBanks.Where(Function(x) _
                                            (x.IsActive = True)
                                            ).ToList
            Return ActiveEmpBanksList
        End Function

        ''' <summary>
        ''' Validation runs before the persistence object is created, so a missing key field throws
        ''' and nothing is queued on the DataContext.
        ''' </summary>
        Private Sub InsertMonthlyPayrollBankTransfer(
                              ByVal MonthlyPayrollBankTransfer As MonthlyPayrollBankTransfer,
                              ByVal Commit As Boolean)
            ' Insert validation has no rules of its own beyond the shared
            ' ValidateMonthlyPayrollBankTransfer checks.
            ValidateInsertMonthlyPayrollBankTransfer(MonthlyPayrollBankTransfer)
            Dim MonthlyPayrollBankTransferPersist As New MonthlyPayrollBankTransferPrst(DataContext)

            MonthlyPayrollBankTransferPersist.Insert(MonthlyPayrollBankTransfer, Commit)
        End Sub

        Private Sub ValidateInsertMonthlyPayrollBankTransfer(ByVal MonthlyPayrollBankTransfer As MonthlyPayrollBankTransfer)
            ValidateMonthlyPayrollBankTransfer(MonthlyPayrollBankTransfer)
        End Sub

        ''' <summary>
        ''' Checks the five key fields in a fixed order and throws on the first one that is Nothing
        ''' or empty. The exception names that property, resolved from the lambda by
        ''' MainHelper.GetPropertyName.
        ''' </summary>
        Private Sub ValidateMonthlyPayrollBankTransfer(ByVal MonthlyPayrollBankTransfer As MonthlyPayrollBankTransfer)
            If String.IsNullOrEmpty(MonthlyPayrollBankTransfer.ClusterCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollBankTransfer, String)(Function(x) x.ClusterCode))
            End If

            If String.IsNullOrEmpty(MonthlyPayrollBankTransfer.PropertyCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollBankTransfer, String)(Function(x) x.PropertyCode))
            End If

            If String.IsNullOrEmpty(MonthlyPayrollBankTransfer.PayMonth) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollBankTransfer, String)(Function(x) x.PayMonth))
            End If
            If String.IsNullOrEmpty(MonthlyPayrollBankTransfer.EmployeeNumber) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollBankTransfer, String)(Function(x) x.EmployeeNumber))
            End If
            If String.IsNullOrEmpty(MonthlyPayrollBankTransfer.BankBranchCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollBankTransfer, String)(Function(x) x.BankBranchCode))
            End If
        End Sub

        ''' <summary>
        ''' Returns an IQueryable filtered on cluster and property. Callers can add further filters,
        ''' which compose into the same query before it runs.
        ''' </summary>
        Private Function GetMonthlyPayrollBankTransfers(ByVal ClusterCode As String,
                                               ByVal PropertyCode As String) As IQueryable(Of MonthlyPayrollBankTransfer)
            Dim MonthlyPayrollBankTransferPersist As New MonthlyPayrollBankTransferPrst(DataContext)

            Return MonthlyPayrollBankTransferPersist.GetAll.
                    Where(Function(x) x.ClusterCode = ClusterCode _
                            AndAlso x.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' Looks up one transfer row by its five-part key. SingleOrDefault returns Nothing when no
        ''' row matches and throws if more than one row shares the key.
        ''' </summary>
        Private Function GetMonthlyPayrollBankTransfer(ByVal ClusterCode As String,
                                               ByVal PropertyCode As String,
                                               ByVal PayMonth As String,
                                               ByVal EmployeeNumber As String,
                                               ByVal BankBranchCode As String) As MonthlyPayrollBankTransfer
            Return GetMonthlyPayrollBankTransfers(ClusterCode, PropertyCode).
                          SingleOrDefault(Function(Entity) Entity.PayMonth = PayMonth _
                                                              AndAlso Entity.EmployeeNumber = EmployeeNumber _
                                                              AndAlso Entity.BankBranchCode = BankBranchCode)
        End Function

#End Region

#Region "Calculate MonthlyPayrollBankTransfer"

        ''' <summary>
        ''' Public entry for an employee still in service. It posts the employee's whole NetSalary,
        ''' or 0 when null, through InsertSalaryTransferForCurrentEmployees. Inner writes are
        ''' uncommitted, and a single SaveChanges(Commit) at the end persists everything.
        ''' </summary>
        Public Sub CalculateCurrentEmployeeSalaryTransfers(
                                                    ByVal Employee As Employee,
                                                    ByVal PayrollMonth As PayrollMonth,
                                                    ByVal EmployeeMonthlyPayroll As MonthlyPayroll,
                                                    ByVal Commit As Boolean) _
                        Implements IPR.CalculateCurrentEmployeeSalaryTransfers
            Try
                ' Suspended employees exit before BankBranchCode is cleared, so their payroll
                ' record keeps whatever branch it already had.
                If SuspnededEmployee = True Then Exit Sub

                Dim EmployeeCashedAmount As Decimal
                ' The branch is reset before posting so that a branch from a previous calculation
                ' does not remain when this run inserts no transfer.
                EmployeeMonthlyPayroll.BankBranchCode = Nothing

                'Insert Employee Cashed Amount As Salary Transfer If > 0
                EmployeeCashedAmount = EmployeeMonthlyPayroll.NetSalary.GetValueOrDefault
                InsertSalaryTransferForCurrentEmployees(
                                                        Employee,
                                                        PayrollMonth,
                                                        EmployeeMonthlyPayroll,
                                                        EmployeeCashedAmount,
                                                        False)

                ' This single save covers both the cleared BankBranchCode and any transfer rows
                ' the insert helper added uncommitted.
                Me.SaveChanges(Commit)
            Catch ex As Exception
                ' The wrap works as in the salary methods: the lexicon title names this method,
                ' and the message text is the inner exception's when present.
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon(
                                        "CalculateCurrentEmployeeSalaryTransfers").LexiconValue,
                                                  If(ex.InnerException Is Nothing,
                                                     ex.Message,
                                                     ex.InnerException.Message))
            End Try
        End Sub

        ''' <summary>
        ''' Public entry for a terminated employee. When a termination branch code is given, the
        ''' whole net salary goes to that branch through InsertSalaryTransferForTerminatedEmployees.
        ''' When it is Nothing, the current-employee path is used instead.
        ''' </summary>
        Public Sub CalculateTerminatedEmployeeSalaryTransfers(
                                               ByVal Employee As Employee,
                                               ByVal PayrollMonth As PayrollMonth,
                                               ByVal EmployeeMonthlyPayroll As MonthlyPayroll,
                                               ByVal TerminationBankBranchCode As String,
                                               ByVal Commit As Boolean) _
                        Implements IPR.CalculateTerminatedEmployeeSalaryTransfers
            Try
                ' As with current employees, a suspended employee's payroll record is left
                ' untouched and nothing is saved.
                If SuspnededEmployee = True Then Exit Sub

                'Declare variables
                Dim EmployeeCashedAmount As Decimal

                ' BankBranchCode is cleared first. The terminated path sets it again only when a
                ' positive amount is transferred, so a zero or negative net leaves it Nothing.
                EmployeeMonthlyPayroll.BankBranchCode = Nothing

                ' A null NetSalary becomes 0. On the termination-branch path that produces neither
                ' a transfer row nor a log message.
                EmployeeCashedAmount = EmployeeMonthlyPayroll.NetSalary.GetValueOrDefault

                'Insert Employee Cashed Amount As Salary Transfer If > 0
                If Not TerminationBankBranchCode Is Nothing Then
                    InsertSalaryTransferForTerminatedEmployees(
                                                Employee,
                                                PayrollMonth,
                                                EmployeeMonthlyPayroll,
                                                EmployeeCashedAmount,
                                                TerminationBankBranchCode,
                                                False)
                Else
                    ' Without a termination branch, a terminated employee is handled exactly as a
                    ' current employee.
                    InsertSalaryTransferForCurrentEmployees(
                                                Employee,
                                                PayrollMonth,
                                                EmployeeMonthlyPayroll,
                                                EmployeeCashedAmount,
                                                False)
                End If

                ' Commits the cleared branch together with any transfer row or message log written
                ' uncommitted above.
                Me.SaveChanges(Commit)
            Catch ex As Exception
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon(
                          "CalculateTerminatedEmployeeSalaryTransfers").LexiconValue,
                                                  If(ex.InnerException Is Nothing,
                                                     ex.Message,
                                                     ex.InnerException.Message))
            End Try
        End Sub

#End Region

#Region "Calculate Social Security Deduction"

        ''' <summary>
        ''' Writes the social security deduction and, when configured, the matching returned
        ''' allowance. Unlike the salary methods, it passes Commit down to the update calls and has
        ''' no SaveChanges of its own. Non-members, and those skipped by the termination rule, get
        ''' no write at all.
        ''' </summary>
        Private Sub CalculateSocialSecurityDeduction(
                                    ByVal Employee As Employee,
                                    ByVal MonthlyPayroll As MonthlyPayroll,
                                    ByVal PayrollMonth As PayrollMonth,
                                    ByVal MainSetup As MainSetup,
                                    ByVal SocialSecuritySetup As SocialSecuritySetup,
                                    ByVal SocialSecurityDeduction As Deduction,
                                    ByVal Commit As Boolean)
            Try
                If SuspnededEmployee = True Then Exit Sub

                Dim EmployeeDueDays As Decimal
                Dim IsReached As Boolean
                Dim CurrencyDecimals As Integer
                Dim SocialSecurityAllowanceCode As String

                Dim EmployeeShareAmount As Decimal
                Dim EmployerShareAmount As Decimal

                ' The decimals come from the payroll record's currency, not the employee's, and
                ' are used for both share calculations.
                CurrencyDecimals = MonthlyPayroll.Currency.CurrencyDecimals
                ' The allowance code is resolved up front, even though it is used only when the
                ' employee has SSReturn set. A failure in this lookup therefore aborts the whole
                ' deduction.
                SocialSecurityAllowanceCode = GetST.GetPropertySignificantAllowance(Employee.ClusterCode,
                                                    Employee.PropertyCode,
                                                    "RSS").AllowanceCode

                'Skip Deduction if Career is terminated before month end, Except settings specify to deduct in termination month or member hired and terminated in same month
                If Employee.EmployeeStateCode = "T" AndAlso
                                            Employee.LastCareerTermination.MovementDate < PayrollMonth.LastDate Then
                    ' Example: if the termination is on the 15th and LastDate is the 31st, this
                    ' check applies. The method exits unless deduction for terminated employees is
                    ' enabled, or the hired-and-terminated setting is on and StartDate is not
                    ' before FirstDate. Termination on LastDate itself never enters this block.
                    If SocialSecuritySetup.DeductForTerminatedEmployeeBeforeEndOfMonth = False AndAlso
                                             (SocialSecuritySetup.DeductForEmployeesHiredAndTerminatedinSameMonth = False OrElse
                                            Employee.StartDate < PayrollMonth.FirstDate) Then
                        Exit Sub
                    End If
                End If

                If Employee.SSMember = True Then
                    If SocialSecuritySetup.DeductionBasedOnWorkingDays = True Then
                        ' When SSDays is zero or null, both shares stay 0 and the write step below
                        ' is skipped.
                        If MonthlyPayroll.SSDays.GetValueOrDefault > 0 Then
                            ' The day count used for proration comes from
                            ' GetSocialSecurityDeductionDays according to MonthDaysModeCode, not
                            ' directly from SSDays. It is also the days value stored on the
                            ' deduction.
                            EmployeeDueDays =
                                    GetSocialSecurityDeductionDays(MainSetup.MonthDaysModeCode,
                                                              PayrollMonth,
                                                              MonthlyPayroll)

                            ' Both shares are prorated the same way, using the same mode, days and
                            ' currency decimals, each from the employee's configured monthly share
                            ' with null treated as 0.
                            EmployeeShareAmount =
                                    GetST.GetCalculatedAmount(
                                                MainSetup.PayrollCalculationModeID,
                                                EmployeeDueDays,
                                                Employee.SSEmployeeShare.GetValueOrDefault,
                                                PayrollMonth.MonthCalendarDays,
                                                MonthlyPayroll.MonthPayrollDays,
                                                True,
                                                CurrencyDecimals)

                            EmployerShareAmount =
                                    GetST.GetCalculatedAmount(
                                                MainSetup.PayrollCalculationModeID,
                                                EmployeeDueDays,
                                                Employee.SSEmployerShare.GetValueOrDefault,
                                                PayrollMonth.MonthCalendarDays,
                                                MonthlyPayroll.MonthPayrollDays,
                                                True,
                                                CurrencyDecimals)
                        End If
                    Else  'Not count due days based on employee working days
                        ' The minimum-days check uses nullable comparison. When
                        ' DeductionMinimumWorkingDays is Nothing, the result is Nothing and
                        ' GetValueOrDefault turns it into False. For example, SSDays 20 against a
                        ' minimum of 15 qualifies, but against Nothing it does not.
                        IsReached =
                                (MonthlyPayroll.SSDays.GetValueOrDefault _
                                >= SocialSecuritySetup.DeductionMinimumWorkingDays).GetValueOrDefault

                        If IsReached = True Then
                            ' Qualifying employees get the full configured shares without
                            ' proration. EmployeeDueDays stays 0 in this branch and is what the
                            ' deduction records as days.
                            EmployerShareAmount = Employee.SSEmployerShare
                            EmployeeShareAmount = Employee.SSEmployeeShare
                        End If
                    End If

                    ' A deduction row is written when either share is positive, so an
                    ' employer-only contribution is still recorded.
                    If EmployeeShareAmount > 0 Or EmployerShareAmount > 0 Then
                        ' The pay month is passed for both month arguments, and the deduction code
                        ' comes from the SocialSecurityDeduction passed in by the caller.
                        UpdateEmployeeMonthlyPayrollDeduction(
                                    Employee,
                                    MonthlyPayroll,
                                    PayrollMonth.PayMonth,
                                    PayrollMonth.PayMonth,
                                    SocialSecurityDeduction.DeductionCode,
                                    EmployeeShareAmount,
                                    EmployerShareAmount,
                                    0,
                                    EmployeeDueDays,
                                    Commit)

                        'If Return SS is checked Update Employee Allownace
                        If Employee.SSReturn = True AndAlso EmployeeShareAmount > 0 Then
                            ' The returned allowance equals the employee share just deducted and
                            ' uses the "RSS" significant allowance code. Its days value is SSDays,
                            ' not the EmployeeDueDays recorded on the deduction.
                            UpdateEmployeeMonthlyPayrollAllowance(
                                                    Employee,
                                                    MonthlyPayroll,
                                                    PayrollMonth.PayMonth,
                                                    PayrollMonth.PayMonth,
                                                    SocialSecurityAllowanceCode,
                                                    Nothing,
                                                    EmployeeShareAmount,
                                                    0,
                                                    MonthlyPayroll.SSDays.GetValueOrDefault,
                                                    Commit)
                        End If
                    End If
                End If
            Catch ex As Exception
                ' The wrap works as in the other methods: the lexicon entry names this method, and
                ' the innermost available message is carried over.
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon(
                            "CalculateSocialSecurityDeduction").LexiconValue,
                                                      If(ex.InnerException Is Nothing,
                                                         ex.Message,
                                                         ex.InnerException.Message))
            End Try
        End Sub

#End Region

    End Class
End Namespace
