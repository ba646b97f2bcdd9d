' Covers vacations that begin before the period, either ending inside it or running past its end.
' Each returns the negative share of VacationDays in proportion to the calendar days that fall
' inside the period. Together with the cut-on-period and out-of-period filters, the start and end
' conditions are mutually exclusive, so no vacation is counted by two of these methods.
Imports System.Data.Objects
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Payroll

Namespace Bayan.Business.PR
    Partial Public Class PR

#Region "Calculate Employee Recurring Allowance based on Vacation"

        ' Methods
        Private Shared Function GetTransformedRecurringAllowanceBasedOnVacationDaysStartedBeforePeriod(employeeVacations As IEnumerable(Of EmployeeVacation), vacationPeriodStartDate As Date, vacationPeriodEndDate As Date) As List(Of Decimal?)

            ' Only the days from period start to EndDate count. For example, 5 days from May 29 to
            ' June 2, with the period June 1 to 30, gives -5*2/5 = -2.
            Return (From EV In employeeVacations
                    Where (EV.EndDate >= vacationPeriodStartDate _
                            AndAlso EV.EndDate <= vacationPeriodEndDate) _
                    AndAlso EV.StartDate < vacationPeriodStartDate
                    Select CType(-EV.VacationDays * (DateDiff(DateInterval.Day, vacationPeriodStartDate, EV.EndDate.Value) + 1) /
                           (DateDiff(DateInterval.Day, EV.StartDate, EV.EndDate.Value) + 1), Decimal?)).ToList

        End Function

        Private Shared Function GetTransformedRecurringAllowanceBasedOnVacationDaysOverPeriod(employeeVacations As IEnumerable(Of EmployeeVacation), vacationPeriodStartDate As Date, vacationPeriodEndDate As Date) As List(Of Decimal?)

            ' Here the whole period lies inside the vacation, so the share is the period length
            ' over the vacation span. For example, a 30-day period within a 40-day vacation of 40
            ' days gives -30.
            Return (From EV In employeeVacations
                    Where EV.StartDate < vacationPeriodStartDate _
                    AndAlso EV.EndDate > vacationPeriodEndDate
                    Select CType(-EV.VacationDays * (DateDiff(DateInterval.Day, vacationPeriodStartDate, vacationPeriodEndDate) + 1) /
                           (DateDiff(DateInterval.Day, EV.StartDate, EV.EndDate.Value) + 1), Decimal?)).ToList

        End Function

#End Region

    End Class
End Namespace
