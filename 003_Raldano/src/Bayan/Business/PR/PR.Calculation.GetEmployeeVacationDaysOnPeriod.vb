' Produces signed vacation-day figures for vacations measured against a payroll vacation period,
' and picks out vacation types linked to an allowance as exceeding-entitlement only. The in-period
' method returns positive day counts for vacations that lie wholly inside the period. The
' out-of-period method returns a negative prorated share for vacations that start in the period
' and end after it. For vacation types not based on working days, both methods adjust by the
' employee's off days, making one IHR.GetEmployeeOffDaysOnPeriod call for each qualifying
' vacation.
Imports System.Data.Objects
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.HR

Namespace Bayan.Business.PR
    Partial Public Class PR

#Region "Employee Vacation Days On Period"

        ' Methods
        Private Shared Function GetEmployeeVacationDaysInPeriod(hr As IHR, employee As Employee, employeeVacations As IEnumerable(Of EmployeeVacation), vacationPeriodStartDate As Date, vacationPeriodEndDate As Date) As List(Of Decimal)

            ' Both the start and end date must fall inside the period, with the bounds included,
            ' and a vacation with no EndDate fails the comparison. For types not based on working
            ' days, off days between StartDate and EndDate are subtracted, so 10 days with 2 off
            ' days gives 8.
            Return (From EV In employeeVacations
                    Where EV.StartDate >= vacationPeriodStartDate _
                    And EV.StartDate <= vacationPeriodEndDate _
                    AndAlso
                    ((EV.EndDate >= vacationPeriodStartDate _
                            AndAlso EV.EndDate <= vacationPeriodEndDate))
                    Let VacationDays = EV.VacationDays
                    Select If(EV.VacationType.VacationDaysBasedonWorkingDays,
                              VacationDays,
                              VacationDays - hr.GetEmployeeOffDaysOnPeriod(employee, EV.StartDate, EV.EndDate.Value).Count)).ToList

        End Function

        ''' <summary>
        ''' The prorated share is negative, as in the out-of-period method. For types not based on
        ''' working days, off days from StartDate up to the period end are then added to that
        ''' share, e.g. -5 + 1 = -4.
        ''' </summary>
        Private Shared Function GetEmployeeVacationDaysOutOfPeriod(hr As IHR, employee As Employee, employeeVacations As IEnumerable(Of EmployeeVacation), vacationPeriodStartDate As Date, vacationPeriodEndDate As Date) As List(Of Decimal?)

            ' The share counts calendar days from StartDate to the period end over the vacation's
            ' whole span, both inclusive. For example, 10 days running from the 28th to the 7th of
            ' the next month, with the period ending on the 30th, gives -10*3/10 = -3.
            Return (From EV In employeeVacations
                    Where EV.StartDate >= vacationPeriodStartDate _
                    And EV.StartDate <= vacationPeriodEndDate _
                    AndAlso EV.EndDate > vacationPeriodEndDate
                    Let VacationDays = CType(-EV.VacationDays * (DateDiff(DateInterval.Day, EV.StartDate, vacationPeriodEndDate) + 1) /
                                       (DateDiff(DateInterval.Day, EV.StartDate, EV.EndDate.Value) + 1), Decimal?)
                    Select If(EV.VacationType.VacationDaysBasedonWorkingDays,
                              VacationDays,
                              VacationDays + hr.GetEmployeeOffDaysOnPeriod(employee, EV.StartDate, vacationPeriodEndDate).Count)).ToList

        End Function

#End Region

#Region "Exceeding Entitlement Vacation Types"

        ' Methods
        Private Shared Function GetExceedingEntitlementVacationTypes(vacationTypes As IEnumerable(Of VacationType), allowanceCode As String) As List(Of VacationType)
            ' A type is kept when at least one of its AllowanceVacationTypes links carries this
            ' allowance code and is flagged ExceedingEntitlementOnly. Types keep their input
            ' order.
            Return vacationTypes.Where(Function(x) x.AllowanceVacationTypes.Any(Function(y) y.AllowanceCode = allowanceCode And y.ExceedingEntitlementOnly)).ToList
        End Function

#End Region

    End Class
End Namespace
