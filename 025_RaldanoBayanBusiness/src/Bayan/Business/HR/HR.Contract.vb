Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.HR

    ''' <summary>
    ''' IHR members that PR and HR itself call and that the first commit's HR files do not hold.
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
            If Budget Is Nothing OrElse Budget.MaxCount Is Nothing Then Throw New NoDefinedBudgetException
            If ValidateCount AndAlso Budget.MaxCount.Value <= GetBudgetEmployees(Budget).Where(Function(E) E.EmployeeNumber <> EmployeeNumber).Count Then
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

#Region "Called, not yet written (open: see the helper's report)"

        Public Function EmployeeHasFutureTerminationCalculation(Employee As Employee, PayrollMonth As PayrollMonth) As Boolean Implements IHR.EmployeeHasFutureTerminationCalculation
            Throw New NotImplementedException()
        End Function

        Public Function GetFutureTerminationEmployeeExtraDays(Employee As Employee, PayrollMonth As PayrollMonth, MonthDaysModeCode As String) As Integer Implements IHR.GetFutureTerminationEmployeeExtraDays
            Throw New NotImplementedException()
        End Function

        Public Sub PostWFRequest(ClusterCode As String, PropertyCode As String, WFRequestID As Integer, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String, Commit As Boolean) Implements IHR.PostWFRequest
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateEmployeeSalaryTransfers(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, SalaryTransfers As List(Of Entities.Extensions.Views.HR.EmployeeProfile.SalaryTransfer), UserID As Integer, ApplyUserValidation As Boolean) Implements IHR.UpdateEmployeeSalaryTransfers
            Throw New NotImplementedException()
        End Sub

#End Region

    End Class

End Namespace
