Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.HR

    ''' <summary>
    ''' IHR members that PR and HR itself call.
    ''' </summary>
    Partial Public Class HR

        Public Function GetEmployeeDependant(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DependantNumber As Integer) As EmployeeDependant Implements IHR.GetEmployeeDependant
            Return New EmployeeDependantPrst(DataContext).GetAll.Where(Function(D) D.ClusterCode = ClusterCode AndAlso D.PropertyCode = PropertyCode AndAlso D.EmployeeNumber = EmployeeNumber AndAlso D.DependantNumber = DependantNumber).SingleOrDefault
        End Function

        Public Function GetEmployeeTerminationsByPropertyCode(ClusterCode As String, PropertyCode As String) As IQueryable(Of CareerTermination) Implements IHR.GetEmployeeTerminationsByPropertyCode
            Return DataContext.CareerTerminations.Where(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode)
        End Function

        Public Function GetEmployeeTicketsByPropertyCode(ClusterCode As String, PropertyCode As String) As IQueryable(Of EmployeeTicket) Implements IHR.GetEmployeeTicketsByPropertyCode
            Return DataContext.EmployeeTickets.Where(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode)
        End Function

#Region "Budget"

        Private Function GetBudget(ClusterCode As String, PropertyCode As String, BudgetYear As Integer, UnitID As Integer, OccupationCode As String) As Budget
            Return DataContext.Budgets.Where(Function(B) B.ClusterCode = ClusterCode AndAlso B.PropertyCode = PropertyCode AndAlso B.BudgetYear = BudgetYear AndAlso B.UnitID = UnitID AndAlso B.OccupationCode = OccupationCode).SingleOrDefault
        End Function

        ''' <summary>
        ''' The current ("C") employees of the budget's unit and occupation.
        ''' </summary>
        Private Function GetBudgetEmployees(Budget As Budget) As IQueryable(Of Employee)
            Return GetEmployees(Budget.ClusterCode, Budget.PropertyCode, False).Where(Function(E) E.UnitID = Budget.UnitID AndAlso E.OccupationCode = Budget.OccupationCode AndAlso E.EmployeeStateCode = "C")
        End Function

        ''' <summary>
        ''' Refuses an employee for whom the unit and occupation have no budget, whose budget is full
        ''' (the employee is not counted against himself), or whose salary, taken into the master
        ''' currency, lies outside the budget's pay range.
        ''' </summary>
        Public Sub ValidateBudget(ClusterCode As String, PropertyCode As String, BudgetYear As Integer, UnitID As Integer, OccupationCode As String, EmployeeNumber As String, CurrentBasicSalary As Decimal, EmployeeCurrencyCode As String, pmMasterCurrencyCode As String, CurrentPayMonth As PayrollMonth, ValidateCount As Boolean, ValidateSalary As Boolean) Implements IHR.ValidateBudget
            Dim Budget = GetBudget(ClusterCode, PropertyCode, BudgetYear, UnitID, OccupationCode)
            If Budget Is Nothing Then Throw New NoDefinedBudgetException
            If ValidateCount AndAlso Budget.MaxCount IsNot Nothing AndAlso Budget.MaxCount.Value <= GetBudgetEmployees(Budget).Where(Function(E) E.EmployeeNumber <> EmployeeNumber).Count Then
                Throw New FullbudgetException
            End If
            If ValidateSalary AndAlso Budget.MinPay IsNot Nothing AndAlso Budget.MaxPay IsNot Nothing Then
                Dim EmployeeRate = GetST().GetExchangeRateByMonth(ClusterCode, PropertyCode, CurrentPayMonth.PayMonth, EmployeeCurrencyCode)
                Dim MasterRate = GetST().GetExchangeRateByMonth(ClusterCode, PropertyCode, CurrentPayMonth.PayMonth, pmMasterCurrencyCode)
                Dim Salary = CurrentBasicSalary * EmployeeRate / MasterRate
                If Salary > Budget.MaxPay.Value OrElse Salary < Budget.MinPay.Value Then
                    Dim Currency = GetST().GetCurrency(EmployeeCurrencyCode)
                    Throw New SalaryNotInBudgetRangeException(Format(Budget.MinPay.Value * MasterRate / EmployeeRate, Currency.FormatString), Format(Budget.MaxPay.Value * MasterRate / EmployeeRate, Currency.FormatString))
                End If
            End If
        End Sub

#End Region

#Region "Termination calculation, workflow posting, salary transfers"

        ''' <summary>
        ''' The employee's last termination that was not reverted, or Nothing.
        ''' </summary>
        Private Shared Function GetLastCareerTermination(Employee As Employee) As CareerTermination
            Return Employee.CareerTerminations.Where(Function(T) Not T.Reverted).OrderByDescending(Function(T) T.MovementDate).FirstOrDefault
        End Function

        ''' <summary>
        ''' An employee terminated by the end of the payroll month whose termination is calculated
        ''' at a later date (after the month's last date).
        ''' </summary>
        Public Function EmployeeHasFutureTerminationCalculation(Employee As Employee, PayrollMonth As PayrollMonth) As Boolean Implements IHR.EmployeeHasFutureTerminationCalculation
            If Not Employee.TerminationDate.HasValue OrElse Employee.TerminationDate.Value > PayrollMonth.LastDate Then Return False
            Dim Termination = GetLastCareerTermination(Employee)
            Return Termination IsNot Nothing AndAlso Termination.TerminationCalculationDate.HasValue AndAlso Termination.TerminationCalculationDate.Value > PayrollMonth.LastDate
        End Function

        ''' <summary>
        ''' The days paid beyond the termination date up to the termination calculation date,
        ''' counted from the day after termination, then in windows of one month from the payroll
        ''' month's end: a whole calendar month counts its payroll days (less the monthly off days in
        ''' mode "4"), a part of a month its calendar days (less the scheduled off days in mode "4").
        ''' Without a future termination calculation, 0.
        ''' </summary>
        Public Function GetFutureTerminationEmployeeExtraDays(Employee As Employee, PayrollMonth As PayrollMonth, MonthDaysModeCode As String) As Integer Implements IHR.GetFutureTerminationEmployeeExtraDays
            If Not EmployeeHasFutureTerminationCalculation(Employee, PayrollMonth) Then Return 0
            Dim CalculationDate As Date = GetLastCareerTermination(Employee).TerminationCalculationDate.Value
            Dim WorkingDaysMode As Boolean = MonthDaysModeCode = "4"
            Dim WholeMonthDays As Integer = CInt(PayrollMonth.MonthPayrollDays) - If(WorkingDaysMode, CInt(Employee.OffDaysPerMonth.GetValueOrDefault), 0)

            Dim WindowDays = Function(FromDate As Date, ToDate As Date) As Integer
                                 If FromDate > ToDate Then Return 0
                                 If FromDate.Day = 1 AndAlso FromDate.Month = ToDate.Month AndAlso FromDate.Year = ToDate.Year AndAlso ToDate.Day = Date.DaysInMonth(ToDate.Year, ToDate.Month) Then Return WholeMonthDays
                                 Dim Days = CInt(DateDiff(DateInterval.Day, FromDate, ToDate) + 1)
                                 If WorkingDaysMode Then Days -= CInt(GetTK().GetEmployeeScheduledOffDaysCountOnPeriod(Employee, FromDate, ToDate))
                                 Return Days
                             End Function

            Dim ExtraDays As Integer = WindowDays(Employee.TerminationDate.Value.AddDays(1), PayrollMonth.LastDate)
            Dim WindowStart As Date = PayrollMonth.LastDate.AddDays(1)
            Do While WindowStart <= CalculationDate
                Dim WindowEnd As Date = WindowStart.AddMonths(1).AddDays(-1)
                If WindowEnd > CalculationDate Then WindowEnd = CalculationDate
                ExtraDays += WindowDays(WindowStart, WindowEnd)
                WindowStart = WindowStart.AddMonths(1)
            Loop
            Return ExtraDays
        End Function

        ''' <summary>
        ''' Marks a workflow request posted ("P") by the login employee and records the posting
        ''' event on it.
        ''' </summary>
        Public Sub PostWFRequest(ClusterCode As String, PropertyCode As String, WFRequestID As Integer, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String, Commit As Boolean) Implements IHR.PostWFRequest
            Dim Request As WFRequest = GetWFRequest(ClusterCode, PropertyCode, WFRequestID)
            If Request Is Nothing Then Throw New EntityNotExistException()
            Dim FromStateCode As String = Request.RequestStateCode
            Request.RequestStateCode = "P"
            Request.StateChangedByPropertyCode = LoginEmployeePropertyCode
            Request.StateChangedByEmployeeNumber = LoginEmployeeNumber
            Request.WFRequestEvents.Add(New WFRequestEvent With {.ClusterCode = ClusterCode,
                                                                 .PropertyCode = PropertyCode,
                                                                 .RequestID = WFRequestID,
                                                                 .EventTypeID = Constants.WFEventsTypes.Posting,
                                                                 .EventDate = Now,
                                                                 .FromPropertyCode = LoginEmployeePropertyCode,
                                                                 .FromEmployeeNumber = LoginEmployeeNumber,
                                                                 .FromStateCode = FromStateCode,
                                                                 .ToStateCode = "P"})
            SaveChanges(Commit)
        End Sub

        ''' <summary>
        ''' Replaces the employee's salary transfers with the given list after ValidateEmployeeBanks:
        ''' a stored transfer missing from the list (by TransferID) is deleted, one in it is updated,
        ''' and a listed transfer with no stored match is added. Saved at once.
        ''' </summary>
        Public Sub UpdateEmployeeSalaryTransfers(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, SalaryTransfers As List(Of Entities.Extensions.Views.HR.EmployeeProfile.SalaryTransfer), UserID As Integer, ApplyUserValidation As Boolean) Implements IHR.UpdateEmployeeSalaryTransfers
            ValidateEmployeeBanks(ClusterCode, PropertyCode, EmployeeNumber, SalaryTransfers, UserID, ApplyUserValidation)
            Dim Stored As List(Of EmployeeBank) = GetEmployeeBanks(ClusterCode, PropertyCode, EmployeeNumber).ToList
            For Each Bank In Stored.Where(Function(B) Not SalaryTransfers.Any(Function(T) T.TransferID = B.TransferID)).ToList
                DataContext.EmployeeBanks.Remove(Bank)
            Next
            For Each Transfer In SalaryTransfers
                Dim TransferID = Transfer.TransferID
                Dim Bank = Stored.FirstOrDefault(Function(B) B.TransferID = TransferID)
                If Bank Is Nothing Then
                    Bank = New EmployeeBank With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = EmployeeNumber}
                    DataContext.EmployeeBanks.Add(Bank)
                End If
                Bank.BankBranchCode = Transfer.BankBranchCode
                Bank.BankAccountNumber = Transfer.BankAccountNumber
                Bank.BeneficiaryName = Transfer.BeneficiaryName
                Bank.SwiftCode = Transfer.SwiftCode
                Bank.IBAN = Transfer.IBAN
                Bank.TransferAmount = Transfer.TransferAmount
                Bank.Active = Transfer.Active
                If Transfer.WFRequestID.HasValue Then Bank.WFRequestID = Transfer.WFRequestID.Value
            Next
            SaveChanges(True)
        End Sub

#End Region

    End Class

End Namespace
