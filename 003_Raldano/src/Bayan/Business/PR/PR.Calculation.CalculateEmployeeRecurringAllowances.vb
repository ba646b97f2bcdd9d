' Turns each employee allowance into a recurring-allowance row that carries the employee's
' cluster, property and number, with the amount rounded to the employee currency's decimals.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Calculation

Namespace Bayan.Business.PR
    Partial Public Class PR

#Region "Calculate Employee Recurring Allowances"

        ' Methods
        Public Function CalculateEmployeeRecurringAllowances(employee As Employee, employeeAllowances As IEnumerable(Of EmployeeAllowance)) As List(Of EmployeeRecurringAllowance)
            ' Rounding always uses AwayFromZero and the currency's decimals rather than a
            ' caller-supplied method, so with 2 decimals 12.345 becomes 12.35. Daily is copied
            ' from the allowance definition, and an empty input gives an empty list.
            Return (From A In employeeAllowances
                    Let Amount = A.Amount
                    Select New EmployeeRecurringAllowance With
                      {.ClusterCode = employee.ClusterCode,
                       .PropertyCode = employee.PropertyCode,
                       .EmployeeNumber = employee.EmployeeNumber,
                       .AllowanceCode = A.AllowanceCode,
                       .AllowanceAmount = Math.Round(Amount, employee.Currency.CurrencyDecimals, MidpointRounding.AwayFromZero),
                       .StartDate = A.StartDate,
                       .EndDate = A.EndDate,
                       .Daily = A.Allowance.Daily}).ToList
        End Function

#End Region

    End Class
End Namespace
