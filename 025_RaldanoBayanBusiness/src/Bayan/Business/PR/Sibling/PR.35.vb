' The Bayan PR's own helpers that the first commit's Bayan files call and do not hold, following the
' Daltedex line's PR (PR.35.vb) in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports System.Data.SqlClient
Imports System.Data.Entity
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities.Extensions.CustomObjects
Imports Raldano.Bayan.HR
Imports Raldano.Bayan.ST
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.TK

Namespace Bayan.Business.PR

    Partial Public Class PR

    ''' <summary>
    ''' Gives the same results as GetMonthlyPayrollVacationTakenPartialDecreaseReconciliationCost
    ''' for the same inputs. It names the vacation remuneration and the percentage as separate
    ''' steps.
    ''' </summary>
    Private Function GetMonthlyPayrollVacationPartialDecreaseReconciliationCost(MonthlyPayrollVacations As List(Of MonthlyPayrollVacation), Entitlements As List(Of EmployeeVacationEntitlement), MonthDaysMode As String, PartialDecreases As List(Of EmployeeMovement)) As List(Of MonthlyPayrollVacationCost)

        ' The preconditions are as above: a positive taken cost, a nonzero
        ' EntitlementTakenDaysCount, and an Entitlements entry for each employee. Only the first
        ' matching movement in PartialDecreases is used.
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

        Return MonthlyPayrollVacationCosts
    End Function
    ''' <summary>
    ''' This has the same shape as the decrease variants, but it reads PartialIncreases and fills
    ''' only the increase fields of each result.
    ''' </summary>
    Private Function GetMonthlyPayrollVacationPartialIncreaseReconciliationCost(MonthlyPayrollVacations As List(Of MonthlyPayrollVacation), Entitlements As List(Of EmployeeVacationEntitlement), MonthDaysMode As String, PartialIncreases As List(Of EmployeeMovement)) As List(Of MonthlyPayrollVacationCost)

        ' dailywage * vacationDaysCount gives back the taken cost, so the percentage is the
        ' reconciliation's share of that cost. The per-day value is the reconciliation measured in
        ' days of pay. For example, a cost of 3000 over 10 days gives a dailywage of 300, and a
        ' reconciliation of 600 then gives 20 percent and 2. The same preconditions apply: a
        ' nonzero days count, an entitlement entry for each employee, and only the first matching
        ' increase is used.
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

        Return MonthlyPayrollVacationCosts
    End Function

    End Class

End Namespace
