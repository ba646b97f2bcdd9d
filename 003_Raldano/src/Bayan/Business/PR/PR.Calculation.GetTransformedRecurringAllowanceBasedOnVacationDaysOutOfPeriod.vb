' For vacations that start inside the period and end after it, returns the negative share of their
' days that falls in the period, with no off-day adjustment.
Imports System.Data.Objects
Imports Raldano.Bayan.Entities

Namespace Bayan.Business.PR
    Partial Public Class PR

#Region "Calculate Employee Recurring Allowance based on Vacation"

        ' Methods
        Public Shared Function GetTransformedRecurringAllowanceBasedOnVacationDaysOutOfPeriod(employeeVacations As IEnumerable(Of EmployeeVacation),
                                                                                              vacationPeriodStartDate As Date, vacationPeriodEndDate As Date) As List(Of Decimal?)

            ' Both DateDiff counts are inclusive. For example, 10 days from June 28 to July 7,
            ' with the period ending June 30, gives -10*3/10 = -3. The Double quotient is
            ' converted to Decimal?.
            Return (From EV In employeeVacations
                    Where EV.StartDate >= vacationPeriodStartDate _
                    And EV.StartDate <= vacationPeriodEndDate _
                    AndAlso EV.EndDate > vacationPeriodEndDate
                    Select CType(-EV.VacationDays * (DateDiff(DateInterval.Day, EV.StartDate, vacationPeriodEndDate) + 1) /
                           (DateDiff(DateInterval.Day, EV.StartDate, EV.EndDate.Value) + 1), Decimal?)).ToList

        End Function

#End Region

    End Class
End Namespace
