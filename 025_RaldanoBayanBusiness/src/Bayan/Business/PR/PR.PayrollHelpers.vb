Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.PR

    ''' <summary>
    ''' Private helpers of the PR that 003's PR files call: social
    ''' security shares of earlier months, the employee's stored shares, loan paid amounts at month
    ''' closure and the salary advance limit.
    ''' </summary>
    Partial Public Class PR

#Region "Social security"

        ''' <summary>
        ''' The employee shares of the given share type booked in the earlier months of the payroll
        ''' month's year (the months GetEmployeePreviousMonthsCount counts).
        ''' </summary>
        Private Function GetTotalEmployeeShareForPreviousMonths(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayrollMonth As PayrollMonth, ByVal ShareTypeCode As String) As Decimal
            Return GetPreviousMonthsShareDetails(ClusterCode, PropertyCode, EmployeeNumber, PayrollMonth, ShareTypeCode).Sum(Function(D) D.EmployeeShareAmount.GetValueOrDefault())
        End Function

        ''' <summary>The employer shares, as GetTotalEmployeeShareForPreviousMonths.</summary>
        Private Function GetTotalEmployerShareForPreviousMonths(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayrollMonth As PayrollMonth, ByVal ShareTypeCode As String) As Decimal
            Return GetPreviousMonthsShareDetails(ClusterCode, PropertyCode, EmployeeNumber, PayrollMonth, ShareTypeCode).Sum(Function(D) D.EmployerShareAmount.GetValueOrDefault())
        End Function

        Private Function GetPreviousMonthsShareDetails(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayrollMonth As PayrollMonth, ByVal ShareTypeCode As String) As List(Of MonthlyPayrollSSShareDetail)
            Dim ShareType As Integer = CInt(ShareTypeCode)
            Return GetMonthlyPayrolls(ClusterCode, PropertyCode).Where(Function(MonthlyPayroll) _
                                                                           MonthlyPayroll.EmployeeNumber = EmployeeNumber _
                                                                       AndAlso MonthlyPayroll.PayrollMonth.FirstDate.Year = PayrollMonth.FirstDate.Year _
                                                                       AndAlso MonthlyPayroll.PayrollMonth.FirstDate.Month < PayrollMonth.FirstDate.Month).
                                                                 ToList().SelectMany(Function(MonthlyPayroll) MonthlyPayroll.MonthlyPayrollSSShareDetails).
                                                                 Where(Function(D) D.ShareTypeCode = ShareType).ToList()
        End Function

        ''' <summary>Stores the calculated shares on the employee.</summary>
        Private Sub UpdateEmployeeSocialSecurityShares(ByVal Employee As Employee, ByVal EmployeeShare As Decimal, ByVal EmployerShare As Decimal, ByVal Commit As Boolean)
            Employee.SSEmployeeShare = EmployeeShare
            Employee.SSEmployerShare = EmployerShare
            SaveChanges(Commit)
        End Sub

#End Region

#Region "Loans"

        ''' <summary>
        ''' At month closure: each active loan of the property gets its paid amount from its
        ''' installments' paid amounts, its remaining amount from the loan amount, and is closed
        ''' (Active False) once nothing remains.
        ''' </summary>
        Private Sub UpdateLoanPaidAmount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayrollMonth As PayrollMonth, ByVal Commit As Boolean)
            Dim Loans = (From Loan In New LoanPrst(DataContext).GetAll()
                         Where Loan.ClusterCode = ClusterCode AndAlso Loan.PropertyCode = PropertyCode AndAlso Loan.Active).ToList()
            For Each Loan In Loans
                Loan.PaidAmount = Loan.LoanInstallments.Sum(Function(I) I.PaidAmount)
                Loan.RemainingAmount = Loan.LoanAmount - Loan.PaidAmount
                If Loan.RemainingAmount <= 0 Then Loan.Active = False
            Next
            SaveChanges(Commit)
        End Sub

#End Region

#Region "Salary increases"

        ''' <summary>
        ''' The month's salary increase movements (movements with an increase record), unposted or
        ''' posted in this PayMonth.
        ''' </summary>
        Private Function GetSalaryIncreasesQry(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of EmployeeMovement)
            Return New EmployeeMovementPrst(DataContext).GetAll().Where(Function([M]) [M].ClusterCode = ClusterCode AndAlso [M].PropertyCode = PropertyCode AndAlso [M].EmployeeMovementIncreas IsNot Nothing AndAlso ([M].Posted = False OrElse [M].PayMonth = PayMonth))
        End Function

        ''' <summary>
        ''' One sheet row per employee and increase movement; an employee without one gets a row
        ''' with his current basic salary and no increase.
        ''' </summary>
        Private Function CreateSalaryIncreaseView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal Employees As IQueryable(Of Employee), ByVal SalaryIncreases As IQueryable(Of EmployeeMovement)) As List(Of Views.Payroll.Sheets.SalaryIncrease)
            Dim Increases = SalaryIncreases.ToList()
            Dim Result As New List(Of Views.Payroll.Sheets.SalaryIncrease)
            For Each Employee In Employees.ToList().OrderBy(Function(E) E.EmployeeNumber)
                Dim EmployeeNumber As String = Employee.EmployeeNumber
                Dim EmployeeIncreases = Increases.Where(Function(M) M.EmployeeNumber = EmployeeNumber).ToList()
                If EmployeeIncreases.Count = 0 Then
                    Dim Row As Views.Payroll.Sheets.SalaryIncrease = NewSalaryIncreaseRow(Employee)
                    Row.OldSalary = Employee.CurrentBasicSalary.GetValueOrDefault()
                    Row.NewSalary = Row.OldSalary
                    Result.Add(Row)
                Else
                    For Each Movement In EmployeeIncreases
                        Dim Row As Views.Payroll.Sheets.SalaryIncrease = NewSalaryIncreaseRow(Employee)
                        Row.IncreaseDate = Movement.EmployeeMovementIncreas.StartDate
                        Row.OldSalary = Movement.EmployeeMovementIncreas.OldBasicSalary
                        Row.IncreaseAmount = Movement.EmployeeMovementIncreas.IncreaseAmount
                        Row.NewSalary = Movement.EmployeeMovementIncreas.NewBasicSalary
                        Row.MovementID = Movement.MovementID
                        Result.Add(Row)
                    Next
                End If
            Next
            Return Result
        End Function

        ''' <summary>A sheet row with the employee's basic details (those the BasicDetails(Employee) constructor sets).</summary>
        Private Shared Function NewSalaryIncreaseRow(ByVal Employee As Employee) As Views.Payroll.Sheets.SalaryIncrease
            Dim Row As New Views.Payroll.Sheets.SalaryIncrease With {.ClusterCode = Employee.ClusterCode, .PropertyCode = Employee.PropertyCode, .EmployeeNumber = Employee.EmployeeNumber,
                                                                     .EmployeeShortName = Employee.EmployeeShortName, .EmployeeStandardName = Employee.EmployeeStandardName, .EmployeeFullName = Employee.EmployeeFullName,
                                                                     .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate, .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate, .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate}
            Return Row
        End Function

#End Region

#Region "Salary advances"

        ''' <summary>
        ''' The employee's advances of the month (this document's excluded) plus the new amount may
        ''' not pass the workflow setup's maximum percent of his basic salary (the percent with
        ''' loans when he has an active loan). No percent set means no limit.
        ''' </summary>
        Private Sub ValidateSalaryAdvanceAmount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal AdvanceAmount As Decimal?, ByVal DocumentNumber As String)
            Dim WorkflowSetup = GetST.GetWorkflowSetup(ClusterCode, PropertyCode)
            If WorkflowSetup Is Nothing Then Return

            Dim HasActiveLoan As Boolean = New LoanPrst(DataContext).GetAll().Any(Function(L) L.ClusterCode = ClusterCode AndAlso L.PropertyCode = PropertyCode AndAlso L.EmployeeNumber = EmployeeNumber AndAlso L.Active)
            Dim MaximumPercent As Decimal? = If(HasActiveLoan AndAlso WorkflowSetup.AdvanceMaximumPercentWithLoans.HasValue, WorkflowSetup.AdvanceMaximumPercentWithLoans, WorkflowSetup.AdvanceMaximumPercent)
            If Not MaximumPercent.HasValue Then Return

            Dim MonthlyPayroll = GetMonthlyPayrolls(ClusterCode, PropertyCode).FirstOrDefault(Function(M) M.PayMonth = PayMonth AndAlso M.EmployeeNumber = EmployeeNumber)
            Dim BasicSalary As Decimal
            If MonthlyPayroll IsNot Nothing AndAlso MonthlyPayroll.BasicSalary.HasValue Then
                BasicSalary = MonthlyPayroll.BasicSalary.Value
            Else
                BasicSalary = GetHR.GetEmployee(ClusterCode, PropertyCode, EmployeeNumber).CurrentBasicSalary.GetValueOrDefault()
            End If

            Dim OtherAdvances As Decimal = New MonthlyPayrollAdvancePrst(DataContext).GetAll().
                Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.PayMonth = PayMonth AndAlso A.EmployeeNumber = EmployeeNumber AndAlso A.DocumentNumber <> DocumentNumber).
                ToList().Sum(Function(A) A.AdvanceAmount.GetValueOrDefault())

            If OtherAdvances + AdvanceAmount.GetValueOrDefault() > BasicSalary * MaximumPercent.Value / 100D Then
                Throw New InvalidValueException(GetPropertyName(Of MonthlyPayrollAdvance, Decimal?)(Function(T) T.AdvanceAmount))
            End If
        End Sub

#End Region

    End Class

End Namespace
