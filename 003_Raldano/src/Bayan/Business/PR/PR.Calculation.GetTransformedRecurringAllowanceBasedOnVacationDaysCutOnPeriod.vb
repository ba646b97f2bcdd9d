' Returns the vacation records that lie wholly inside the period, using the same filter as the
' in-period day count, so callers receive the entities themselves instead of day figures.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Payroll

Namespace Bayan.Business.PR
    Partial Public Class PR

#Region "Calculate Employee Recurring Allowance based on Vacation"

        ' Methods
        Private Shared Function GetTransformedRecurringAllowanceBasedOnVacationDaysCutOnPeriod(employeeVacations As IEnumerable(Of EmployeeVacation), vacationPeriodStartDate As Date, vacationPeriodEndDate As Date) As List(Of EmployeeVacation)

            ' The bounds are inclusive, so a vacation running exactly from period start to period
            ' end is kept. A vacation with no EndDate is dropped.
            Return (From EV In employeeVacations
                    Where EV.StartDate >= vacationPeriodStartDate _
                    And EV.StartDate <= vacationPeriodEndDate _
                    AndAlso
                    ((EV.EndDate >= vacationPeriodStartDate _
                            AndAlso EV.EndDate <= vacationPeriodEndDate))).ToList

        End Function

#End Region

    End Class
End Namespace
