' Turns each monthly payroll vacation into a cost record that sets its reconciliation cost against
' the pay already given for the vacation days. There are three private query functions, one for
' partial increases and two for partial decreases, and all follow the same path. Each keeps only
' vacations with a positive taken cost and derives a daily wage from that cost. It finds the
' employee's first matching movement and passes it, with the payroll period and vacation dates, to
' a reconciliation helper. It then expresses the result as a percentage of the vacation pay and as
' a number of daily wages.
Imports System.Data.SqlClient
Imports System.Data.Entity
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities.Extensions.CustomObjects
Imports Raldano.Daltedex.HR
Imports Raldano.Daltedex.ST
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Interfaces.PR
Imports Raldano.Daltedex.TK

Namespace Daltedex.Business.PR
Partial Public Class PR
    Inherits BusinessManagerBase
    Implements IPR

#Region "Extensions"

#Region "Reconciliation"


    ''' <summary>
    ''' Builds the partial-decrease cost records, with the percentage and per-day figures worked out
    ''' inline rather than through named intermediate values.
    ''' </summary>
    Private Function GetMonthlyPayrollVacationTakenPartialDecreaseReconciliationCost(MonthlyPayrollVacations As List(Of MonthlyPayrollVacation), Entitlements As List(Of EmployeeVacationEntitlement), PartialDecreases As List(Of EmployeeMovement), MonthDaysMode As String) As List(Of MonthlyPayrollVacationCost)

        ' Vacations with zero or negative taken cost are dropped, so no record comes back for
        ' them. The daily wage is the taken cost divided by the entitled days taken. dailywage *
        ' vacationDaysCount rebuilds the taken cost, so the percentage is the reconciliation
        ' cost's share of what was paid. For example, a cost of 3000 over 10 days gives 300 a day,
        ' and a reconciliation cost of 450 gives 15 percent and 1.5 days. Only the first movement
        ' for the employee is used. When none exists, Nothing is passed and the helper decides the
        ' cost.
        Dim MonthlyPayrollVacationCosts = (From MonthlyPayrollVacation In MonthlyPayrollVacations Where MonthlyPayrollVacation.TakenMonthlyPayrollVacationCost > 0
                                           Let dailywage = MonthlyPayrollVacation.TakenMonthlyPayrollVacationCost / MonthlyPayrollVacation.Vacation.EntitlementTakenDaysCount
                                           Let Employee = Entitlements.Where(Function(all) all.EmployeeID = MonthlyPayrollVacation.Vacation.EmployeeID).FirstOrDefault()
                                           Let vacationDaysCount = MonthlyPayrollVacation.Vacation.EntitlementTakenDaysCount
                                           Let partialDecreaseReconciliationCost = GetPartialDecreaseReconciliationCost(PartialDecreases.Where(Function(all) all.EmployeeID = Employee.EmployeeID).FirstOrDefault(), MonthlyPayrollVacation.PayrollStartDate, MonthlyPayrollVacation.PayrollEndDate, vacationDaysCount, MonthDaysMode, MonthlyPayrollVacation.Vacation.StartDate, MonthlyPayrollVacation.Vacation.EndDate)
                                           Select New MonthlyPayrollVacationCost With {.MonthlyPayrollVacationID = MonthlyPayrollVacation.MonthlyPayrollVacationID,
                                                                                       .EmployeeID = MonthlyPayrollVacation.Vacation.EmployeeID,
                                                                                       .TakenMonthlyPayrollVacationCost = MonthlyPayrollVacation.TakenMonthlyPayrollVacationCost,
                                                                                       .TakenMonthlyPayrollVacationCostPerDay = dailywage,
                                                                                       .TotalPartialDecreaseReconciliationCost = partialDecreaseReconciliationCost,
                                                                                       .TotalPartialDecreaseReconciliationCostPercentage = partialDecreaseReconciliationCost / (dailywage * vacationDaysCount) * 100,
                                                                                       .PartialDecreaseReconciliationCostPerDay = partialDecreaseReconciliationCost / dailywage}
                              ).ToList()

        ' ToList has already run the query, so the reconciliation helper was called once per kept
        ' vacation before this return.
        Return MonthlyPayrollVacationCosts
    End Function
    ''' <summary>
    ''' Partial-increase counterpart of the decrease functions. It takes MonthDaysMode before the
    ''' movement list, and it fills the increase fields of MonthlyPayrollVacationCost rather than
    ''' the decrease ones.
    ''' </summary>
    Private Function GetMonthlyPayrollVacationPartialIncreaseReconciliationCost(MonthlyPayrollVacations As List(Of MonthlyPayrollVacation), Entitlements As List(Of EmployeeVacationEntitlement), MonthDaysMode As String, PartialIncreases As List(Of EmployeeMovement)) As List(Of MonthlyPayrollVacationCost)

        ' The movement is matched on the entitlement's EmployeeID, which the entitlement filter
        ' makes equal to the vacation's employee. Any later increase movements for that employee
        ' are ignored. vacationRemuneration is named so that the percentage divides by the rebuilt
        ' vacation pay. With a 200 daily wage over 5 days, a 100 increase cost gives 100 / 1000 *
        ' 100 = 10 percent and 0.5 days.
        Dim MonthlyPayrollVacationCosts = (From MonthlyPayrollVacation In MonthlyPayrollVacations Where MonthlyPayrollVacation.TakenMonthlyPayrollVacationCost > 0
                                           Let dailywage = MonthlyPayrollVacation.TakenMonthlyPayrollVacationCost / MonthlyPayrollVacation.Vacation.EntitlementTakenDaysCount
                                           Let Employee = Entitlements.Where(Function(all) all.EmployeeID = MonthlyPayrollVacation.Vacation.EmployeeID).FirstOrDefault()
                                           Let vacationDaysCount = MonthlyPayrollVacation.Vacation.EntitlementTakenDaysCount
                                           Let reconciliationCost = GetPartialIncreaseReconciliationCost(PartialIncreases.Where(Function(all) all.EmployeeID = Employee.EmployeeID).FirstOrDefault(), MonthlyPayrollVacation.PayrollStartDate, MonthlyPayrollVacation.PayrollEndDate, vacationDaysCount, MonthDaysMode, MonthlyPayrollVacation.Vacation.StartDate, MonthlyPayrollVacation.Vacation.EndDate)
                                           Let vacationRemuneration = dailywage * vacationDaysCount
                                           Let reconciliationCostPercentage = reconciliationCost / vacationRemuneration * 100
                                           Select New MonthlyPayrollVacationCost With {.MonthlyPayrollVacationID = MonthlyPayrollVacation.MonthlyPayrollVacationID,
                                                                                       .EmployeeID = MonthlyPayrollVacation.Vacation.EmployeeID,
                                                                                       .TakenMonthlyPayrollVacationCost = MonthlyPayrollVacation.TakenMonthlyPayrollVacationCost,
                                                                                       .TakenMonthlyPayrollVacationCostPerDay = dailywage,
                                                                                       .TotalPartialIncreaseReconciliationCost = reconciliationCost,
                                                                                       .TotalPartialIncreaseReconciliationCostPercentage = reconciliationCostPercentage,
                                                                                       .PartialIncreaseReconciliationCostPerDay = reconciliationCost / dailywage}
                              ).ToList()

        ' Holds one record per vacation with positive taken cost, in input order. An empty input
        ' list gives an empty result.
        Return MonthlyPayrollVacationCosts
    End Function
    ''' <summary>
    ''' Gives the same results as the first decrease function, with its argument order
    ''' (MonthDaysMode before the movements) matching the increase function.
    ''' </summary>
    Private Function GetMonthlyPayrollVacationPartialDecreaseReconciliationCost(MonthlyPayrollVacations As List(Of MonthlyPayrollVacation), Entitlements As List(Of EmployeeVacationEntitlement), MonthDaysMode As String, PartialDecreases As List(Of EmployeeMovement)) As List(Of MonthlyPayrollVacationCost)

        ' Same steps as the increase query, except that GetPartialDecreaseReconciliationCost is
        ' called and the result goes into the decrease fields. The percentage and per-day values
        ' are found the same way. For example, a 600 decrease cost on a 2400 vacation paid at 240
        ' a day gives 25 percent and 2.5 days.
        Dim MonthlyPayrollVacationCosts = (From MonthlyPayrollVacation In MonthlyPayrollVacations Where MonthlyPayrollVacation.TakenMonthlyPayrollVacationCost > 0
                                           Let dailywage = MonthlyPayrollVacation.TakenMonthlyPayrollVacationCost / MonthlyPayrollVacation.Vacation.EntitlementTakenDaysCount
                                           Let Employee = Entitlements.Where(Function(all) all.EmployeeID = MonthlyPayrollVacation.Vacation.EmployeeID).FirstOrDefault()
                                           Let vacationDaysCount = MonthlyPayrollVacation.Vacation.EntitlementTakenDaysCount
                                           Let reconciliationCost = GetPartialDecreaseReconciliationCost(PartialDecreases.Where(Function(all) all.EmployeeID = Employee.EmployeeID).FirstOrDefault(), MonthlyPayrollVacation.PayrollStartDate, MonthlyPayrollVacation.PayrollEndDate, vacationDaysCount, MonthDaysMode, MonthlyPayrollVacation.Vacation.StartDate, MonthlyPayrollVacation.Vacation.EndDate)
                                           Let vacationRemuneration = dailywage * vacationDaysCount
                                           Let reconciliationCostPercentage = reconciliationCost / vacationRemuneration * 100
                                           Select New MonthlyPayrollVacationCost With {.MonthlyPayrollVacationID = MonthlyPayrollVacation.MonthlyPayrollVacationID,
                                                                                       .EmployeeID = MonthlyPayrollVacation.Vacation.EmployeeID,
                                                                                       .TakenMonthlyPayrollVacationCost = MonthlyPayrollVacation.TakenMonthlyPayrollVacationCost,
                                                                                       .TakenMonthlyPayrollVacationCostPerDay = dailywage,
                                                                                       .TotalPartialDecreaseReconciliationCost = reconciliationCost,
                                                                                       .TotalPartialDecreaseReconciliationCostPercentage = reconciliationCostPercentage,
                                                                                       .PartialDecreaseReconciliationCostPerDay = reconciliationCost / dailywage}
                              ).ToList()

        ' The caller receives only the decrease fields and the taken cost figures. The increase
        ' fields are left at their defaults.
        Return MonthlyPayrollVacationCosts
    End Function


#End Region

#End Region


End Class
End Namespace
