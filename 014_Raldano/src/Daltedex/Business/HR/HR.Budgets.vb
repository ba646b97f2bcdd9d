' Budget rules for the HR manager: budgets are stored per cluster, property, year, unit and
' occupation, and ValidateBudget checks an employee's placement against one budget's headcount and
' pay range. The private helpers return IQueryable sequences built on persistence classes over the
' shared DataContext, so each caller's extra filters stay in the same query. ValidateBudget finds
' the budget with GetBudget, counts matching employees through GetBudgetEmployees, and converts
' the salary using exchange rates from the ST service.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Core.Framework.Transactions
Imports System.Transactions

Namespace Daltedex.Business.HR
    Partial Public Class HR
        Inherits Base.BusinessManagerBase
        Implements Interfaces.HR.IHR

#Region "Budget"

        Private Function GetEmployeeActiveRoles(ClusterCode As String, PropertyCode As String) As IQueryable(Of EmployeeRole)
            ' Taking only the date part of the current time makes the start and end checks compare
            ' whole days.
            Dim CurrentDate = Now.Date
            ' Inclusive comparisons mean a role starting or ending today is counted as active.
            Return (From Role In New EmployeeRolePrst(DataContext).GetAll Where Role.ClusterCode = ClusterCode AndAlso Role.RolePropertyCode = PropertyCode AndAlso Role.StartDate <= CurrentDate AndAlso (Not Role.EndDate.HasValue OrElse Role.EndDate >= CurrentDate))
        End Function

        Private Function GetBudgets(ClusterCode As String, PropertyCode As String) As IQueryable(Of Budget)
            Return From B In New BudgetPrst(DataContext).GetAll Where B.ClusterCode = ClusterCode _
                                                                    AndAlso B.PropertyCode = PropertyCode

        End Function

        Private Function GetBudget(ClusterCode As String, PropertyCode As String, BudgetYear As Integer,
                                   UnitID As Integer, OccupationCode As String) As Budget
            ' SingleOrDefault returns Nothing when no budget matches this key, which
            ' ValidateBudget turns into NoDefinedBudgetException; more than one match throws.
            Return (From B In GetBudgets(ClusterCode, PropertyCode) Where B.BudgetYear = BudgetYear _
                   AndAlso B.UnitID = UnitID _
                   AndAlso B.OccupationCode = OccupationCode).SingleOrDefault
        End Function

        Private Function GetBudgetEmployees(Budget As Budget, IncludeTerminated As Boolean) As IQueryable(Of Employee)
            ' Employees belong to a budget when their unit and occupation match it; the budget
            ' year plays no part in this filter.
            Dim B = (From E In GetEmployees(Budget.ClusterCode, Budget.PropertyCode, False) _
                    Where E.UnitID = Budget.UnitID AndAlso E.OccupationCode = Budget.OccupationCode)
            ' Without IncludeTerminated, only employees whose state code is "C" are kept.
            If Not IncludeTerminated Then B = B.Where(Function(a) a.EmployeeStateCode = "C")
            Return B
        End Function


        Public Sub ValidateBudget(ClusterCode As String, PropertyCode As String, BudgetYear As Integer, UnitID As Integer, OccupationCode As String, EmployeeNumber As String,
                                  CurrentBasicSalary As Decimal, EmployeeCurrencyCode As String, ByVal MasterCurrencyCode As String,
                                  CurrentPayrollMonth As PayrollMonth, ValidateCount As Boolean, ValidateSalary As Boolean) Implements Interfaces.HR.IHR.ValidateBudget
            Dim Budget = GetBudget(ClusterCode, PropertyCode, BudgetYear, UnitID, OccupationCode)
            ' A missing budget throws here, even when neither check is requested; a budget
            ' without MaxCount skips the count check below.
            If Budget Is Nothing Then Throw New NoDefinedBudgetException
            If ValidateCount Then
                ' The employee being validated is left out of the count, so checking an existing
                ' employee again does not count them twice. With MaxCount 3 and three other
                ' matching employees, 3 <= 3 and the check fails.
                If Budget.MaxCount IsNot Nothing AndAlso Budget.MaxCount.Value <= GetBudgetEmployees(Budget, False).Where(Function(x) x.EmployeeNumber <> EmployeeNumber).Count Then
                    Throw New FullbudgetException
                End If
            End If
            If ValidateSalary Then
                If (Budget.MinPay IsNot Nothing AndAlso Budget.MaxPay IsNot Nothing) Then
                    ' Both rates are taken for the current payroll month, so the salary is judged
                    ' at that month's rates.
                    Dim EmpCurrExRate = GetST().GetExchangeRateByMonth(ClusterCode, PropertyCode, CurrentPayrollMonth.PayMonth, EmployeeCurrencyCode)
                    Dim MastCurrExRate = GetST().GetExchangeRateByMonth(ClusterCode, PropertyCode, CurrentPayrollMonth.PayMonth, MasterCurrencyCode)
                    Dim Cur = GetST().GetCurrency(EmployeeCurrencyCode)
                    ' The salary is converted into the master currency before it is compared: 1000
                    ' at an employee rate of 2 and a master rate of 4 gives 1000 * 2 / 4 = 500.
                    If (CurrentBasicSalary * EmpCurrExRate / MastCurrExRate > Budget.MaxPay.Value Or CurrentBasicSalary * EmpCurrExRate / MastCurrExRate < Budget.MinPay.Value) Then
                        ' The message converts the bounds back into the employee's currency and
                        ' formats them with that currency's format string. A MinPay of 500 becomes
                        ' 500 * 4 / 2 = 1000.
                        Throw New SalaryNotInBudgetRangeException(Format(Budget.MinPay.Value * MastCurrExRate / EmpCurrExRate, Cur.FormatString), Format(Budget.MaxPay.Value * MastCurrExRate / EmpCurrExRate, Cur.FormatString))
                    End If
                End If
            End If
        End Sub

        Private Function GetBudgetsByUnitID(pmClusterCode As String, pmPropertyCode As String,
                                        pmBudgetYear As Integer, pmUnitID As Integer) As IQueryable(Of Budget)


            ' Unlike GetBudget, this filters by year and unit only, so it returns the budgets of
            ' every occupation in that unit.
            Return From B In New BudgetPrst(DataContext).GetAll Where B.ClusterCode = pmClusterCode _
                                                                AndAlso B.PropertyCode = pmPropertyCode _
                                                                    AndAlso B.BudgetYear = pmBudgetYear _
                                                                    AndAlso B.UnitID = pmUnitID
        End Function
#End Region

    End Class
End Namespace
