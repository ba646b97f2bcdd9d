' Bayan PR helpers for the allowance and deduction detail views and the payroll calculation employees view,
' which the other Bayan PR files call; they follow the Daltedex line's PR in Bayan's types.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Calculation.Employee
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Persistence

Namespace Bayan.Business.PR

    Partial Public Class PR

    ''' <summary>
    ''' Only AllowanceTypes.Inkind selects in-kind rows; every other AllowanceTypes value selects
    ''' rows whose Allowance.Inkind is False, so the method returns either the cash or the in-kind
    ''' allowances, never both.
    ''' </summary>
    Private Function GetAllowanceDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal AllowanceType As AllowanceTypes) As List(Of AllowanceDetails)
        ' Bayan keeps cash and in-kind apart by the allowance's Inkind flag; one line per payroll row.
        Dim Inkind As Boolean = (AllowanceType = AllowanceTypes.Inkind)
        ' AsEnumerable makes the filter, sort and projection run in memory over the rows
        ' GetMonthlyPayrollAllowancesByEmployee returns. Rows with no Allowance are dropped
        ' whichever type is asked for. Lines are ordered by ForMonth, then AllowanceCode, and
        ' GetValueOrDefault turns each missing number into zero: a row with no AllowanceAmount and
        ' a CalculatedAmount of 150 gives a NonRecurringAmount of 0 and a CalculatedAmount of 150.
        Return (From A In GetMonthlyPayrollAllowancesByEmployee(ClusterCode, PropertyCode, PayMonth, EmployeeNumber).AsEnumerable
                Where A.Allowance IsNot Nothing AndAlso A.Allowance.Inkind = Inkind
                Order By A.ForMonth, A.AllowanceCode
                Select New AllowanceDetails With {.ForMonth = A.ForMonth,
                                                  .AllowanceCode = A.AllowanceCode,
                                                  .AllowanceName = A.Allowance.AllowanceName,
                                                  .AllowanceNameAlternate = A.Allowance.AllowanceNameAlternate,
                                                  .NonRecurringAmount = A.AllowanceAmount.GetValueOrDefault,
                                                  .RecurringDays = A.AllowanceDays.GetValueOrDefault,
                                                  .OriginalRecurringAmount = A.OriginalAmount.GetValueOrDefault,
                                                  .CalculatedDays = A.CalculatedAllowanceDays.GetValueOrDefault,
                                                  .CalculatedAmount = A.CalculatedAmount.GetValueOrDefault}).ToList
    End Function

    ''' <summary>
    ''' Deductions have no cash or in-kind split, so every deduction row of the employee's month
    ''' becomes one line.
    ''' </summary>
    Private Function GetDeductionDetailsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As List(Of DeductionDetails)
        ' Unlike the allowance view, rows whose Deduction is Nothing are kept, with both names set
        ' to Nothing. There is no original amount to copy; missing amounts and days become zero,
        ' and lines sort by ForMonth, then DeductionCode.
        Return (From D In GetMonthlyPayrollDeductionsByEmployee(ClusterCode, PropertyCode, PayMonth, EmployeeNumber).AsEnumerable
                Order By D.ForMonth, D.DeductionCode
                Select New DeductionDetails With {.ForMonth = D.ForMonth,
                                                  .DeductionCode = D.DeductionCode,
                                                  .DeductionName = If(D.Deduction IsNot Nothing, D.Deduction.DeductionName, Nothing),
                                                  .DeductionNameAlternate = If(D.Deduction IsNot Nothing, D.Deduction.DeductionNameAlternate, Nothing),
                                                  .NonRecurringAmount = D.DeductionAmount.GetValueOrDefault,
                                                  .RecurringDays = D.DeductionDays.GetValueOrDefault,
                                                  .CalculatedDays = D.CalculatedDeductionDays.GetValueOrDefault,
                                                  .CalculatedAmount = D.CalculatedAmount.GetValueOrDefault}).ToList
    End Function

    ''' <summary>
    ''' One calculation line per employee: the month's payroll totals when the employee has a
    ''' monthly payroll for PayMonth, else the employee's basic details with zero totals.
    ''' </summary>
    Private Function CreatePayrollCalculationEmployeesView(ByVal Employees As IEnumerable(Of Employee), ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As List(Of MainDetails)
        Dim Result As New List(Of MainDetails)
        ' ToList runs the employee sequence once, before the per-employee payroll lookups start,
        ' and the lines keep the order of Employees, one per element.
        For Each E As Employee In Employees.ToList
            ' GetEmployeeMonthlyPayroll is called once per employee, so the number of lookups
            ' grows with the size of Employees.
            Dim MonthlyPayroll As MonthlyPayroll = GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, E.EmployeeNumber)
            Dim Line As MainDetails
            ' A payroll counts only when its Employee is also there; a payroll found without one
            ' falls through to the fallback line below, just like a missing payroll.
            If MonthlyPayroll IsNot Nothing AndAlso MonthlyPayroll.Employee IsNot Nothing Then
                Line = New MainDetails(MonthlyPayroll)
            Else
                ' The fallback takes PayMonth from the argument and every other field from the
                ' employee; a UnitID of Nothing becomes 0, and the total fields are not set, so
                ' they keep their defaults.
                Line = New MainDetails With {.ClusterCode = E.ClusterCode,
                                             .PropertyCode = E.PropertyCode,
                                             .EmployeeNumber = E.EmployeeNumber,
                                             .EmployeeShortName = E.EmployeeShortName,
                                             .EmployeeStandardName = E.EmployeeStandardName,
                                             .EmployeeFullName = E.EmployeeFullName,
                                             .EmployeeShortNameAlternate = E.EmployeeShortNameAlternate,
                                             .EmployeeStandardNameAlternate = E.EmployeeStandardNameAlternate,
                                             .EmployeeFullNameAlternate = E.EmployeeFullNameAlternate,
                                             .PayMonth = PayMonth,
                                             .UnitID = E.UnitID.GetValueOrDefault,
                                             .EmployeeStateCode = E.EmployeeStateCode,
                                             .OnVacation = E.OnVacation,
                                             .BasicSalary = E.GetBasicSalaryAmount,
                                             .TerminationDate = E.TerminationDate}
            End If
            Result.Add(Line)
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Both conditions sit in the query over GetPayrollCalculationEmployees: an employee with 5
    ''' points and FixedSCAmount False is returned, while one with 0 points, or with 5 points and
    ''' FixedSCAmount True, is not.
    ''' </summary>
    Private Function GetEmployeesWithServiceChargePoints(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of Employee)
        ' Employees on a fixed service-charge amount are left out, as are those with zero or
        ' negative points. The result stays an IQueryable, so callers can add filters before it
        ' runs.
        Return (From E In GetPayrollCalculationEmployees(ClusterCode, PropertyCode, PayMonth) _
                Where E.FixedSCAmount = False AndAlso E.SCPoints > 0D)
    End Function

    End Class

End Namespace
