' Adds up the recurring-allowance amounts that carry a given property allowance's code and
' multiplies that sum by the payroll month's day count.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Calculation

Namespace Bayan.Business.PR
    Partial Public Class PR

#Region "Calculate Employee Recurring Allowance based on Vacation"

        ' Methods
        Private Function CalculateOutOfFixedRecurringAllowanceCalculation(employeeRecurringAllowances As List(Of EmployeeRecurringAllowance), fixedAllowanceRecurring As PropertyAllowance, payrollMonth As Entities.PayrollMonth) As Decimal
            ' For example, matching amounts 10 and 5 with MonthDays 30 give 450, and no match
            ' gives 0. No rounding is applied, so the result keeps the decimals of the stored
            ' amounts.
            Return (From x In employeeRecurringAllowances _
                    Where x.AllowanceCode = fixedAllowanceRecurring.AllowanceCode).Sum(Function(e) e.AllowanceAmount) * payrollMonth.MonthDays
        End Function

#End Region

    End Class
End Namespace
