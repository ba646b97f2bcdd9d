Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.HR
Imports System.Data.Entity
Imports Raldano.MSSQL.Core
Imports System.Transactions

Namespace Bayan.Business.HR
Partial Public Class HR
    Inherits BusinessManagerBase
    Implements IHR

#Region "Profit Statement report Query"

    ''' <summary>
    ''' Get the paid vacation days count for the employee during the payroll period
    ''' </summary>
    ''' <param name="Employee">The employee object</param>
    ''' <param name="MonthDaysModeCode">The month days mode to use to calculate the daily amount</param>
    ''' <param name="AccruedVacationOnOffDaysPaid">Flag stating whether accrued vacations on off days are paid</param>
    ''' <param name="EmployeeVacationPeriodStartDate">Employee vacation period start date</param>
    ''' <param name="EmployeeVacationPeriodEndDate">Employee vacation period end date</param>
    ''' <param name="PayrollMonthEndDate">The payroll month end date</param>
    Private Function GetEmployeePaidVacationDaysCountForPayrollCalculation(Employee As Employee, MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean, EmployeeVacationPeriodStartDate As Date, EmployeeVacationPeriodEndDate As Date, PayrollMonthEndDate As Date) As Decimal
        ' Regular vacations are looked up by the vacation period and leave conversions by the
        ' payroll month end date. The result is the sum of both day counts, and it is 0 when
        ' neither has a paid item.
        Dim VacationsCount As Decimal
        Dim PaidVacations As List(Of EmployeeVacation)
        Dim PaidVacationDaysCount As Decimal
        Dim LeaveConversionVacations As List(Of EmployeeVacation)
        Dim LeaveConversionVacationsDaysCount As Decimal

        ' The query is narrowed to paid types before ToList, so the per-item count below runs in
        ' memory over paid regular vacations only.
        PaidVacations = GetEmployeeRegularVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, EmployeeVacationPeriodStartDate, EmployeeVacationPeriodEndDate).Where(Function(Vacation) Vacation.VacationType.Paid = True).ToList

        ' Each item is counted in Paid mode; Sum over an empty list gives 0.
        PaidVacationDaysCount = (From Vacation In PaidVacations
                                 Select GetVacationItemAffectingPayrollRegularSalaryCount(Employee, Vacation, EmployeeVacationType.Paid, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)).Sum

        '   we should check if vacation as leave conversion->it is paid-> leave count >0 [employee]

        LeaveConversionVacations = GetEmployeeLeaveConversionVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PayrollMonthEndDate, PayrollMonthEndDate).Where(Function(Vacation) Vacation.VacationType.Paid = True).ToList

        ' Leave conversions were fetched with the payroll month end date as both start and end.
        ' That single day bounds them, not the employee vacation period used for regular
        ' vacations.
        LeaveConversionVacationsDaysCount = (From Vacation In LeaveConversionVacations
                                             Select GetVacationItemAffectingPayrollRegularSalaryCount(Employee, Vacation, EmployeeVacationType.Paid, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)).Sum


        VacationsCount = PaidVacationDaysCount + LeaveConversionVacationsDaysCount

        Return VacationsCount
    End Function

    ''' <summary>
    ''' Get the unpaid vacation days count for the employee during the payroll period
    ''' </summary>
    ''' <param name="Employee">The employee object</param>
    ''' <param name="MonthDaysModeCode">The month days mode to use to calculate the daily amount</param>
    ''' <param name="AccruedVacationOnOffDaysPaid">Flag stating whether accrued vacations on off days are paid</param>
    ''' <param name="EmployeeVacationPeriodStartDate">Employee vacation period start date</param>
    ''' <param name="EmployeeVacationPeriodEndDate">Employee vacation period end date</param>
    ''' <param name="PayrollMonthEndDate">The payroll month end date</param>
    Private Function GetEmployeeUnPaidVacationDaysCountForPayrollCalculation(Employee As Employee, MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean, EmployeeVacationPeriodStartDate As Date, EmployeeVacationPeriodEndDate As Date, PayrollMonthEndDate As Date) As Decimal
        ' This is the same shape as the paid count: the same two sources, filtered on Paid = False
        ' and counted in UnPaid mode.
        Dim VacationsCount As Decimal
        Dim UnPaidVacations As List(Of EmployeeVacation)
        Dim UnPaidVacationDaysCount As Decimal
        Dim LeaveConversionVacations As List(Of EmployeeVacation)
        Dim LeaveConversionVacationsDaysCount As Decimal

        UnPaidVacations = GetEmployeeRegularVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, EmployeeVacationPeriodStartDate, EmployeeVacationPeriodEndDate).Where(Function(Vacation) Vacation.VacationType.Paid = False).ToList

        UnPaidVacationDaysCount = (From Vacation In UnPaidVacations
                                   Select GetVacationItemAffectingPayrollRegularSalaryCount(Employee, Vacation, EmployeeVacationType.UnPaid, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)).Sum


        ' Both bounds are the payroll month end date, as in the paid count.
        LeaveConversionVacations = GetEmployeeLeaveConversionVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PayrollMonthEndDate, PayrollMonthEndDate).Where(Function(Vacation) Vacation.VacationType.Paid = False).ToList

        LeaveConversionVacationsDaysCount = (From Vacation In LeaveConversionVacations
                                             Select GetVacationItemAffectingPayrollRegularSalaryCount(Employee, Vacation, EmployeeVacationType.UnPaid, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)).Sum

        ' For example, 2 unpaid regular days and 1 unpaid leave conversion day give 3.
        VacationsCount = UnPaidVacationDaysCount + LeaveConversionVacationsDaysCount

        Return VacationsCount
    End Function

    ''' <summary>
    ''' Get the due vacation days count for the employee during the payroll period
    ''' </summary>
    ''' <param name="Employee">The employee object</param>
    ''' <param name="MonthDaysModeCode">The month days mode to use to calculate the daily amount</param>
    ''' <param name="AccruedVacationOnOffDaysPaid">Flag stating whether accrued vacations on off days are paid</param>
    ''' <param name="EmployeeVacationPeriodStartDate">Employee vacation period start date</param>
    ''' <param name="EmployeeVacationPeriodEndDate">Employee vacation period end date</param>
    ''' <param name="PayrollMonthEndDate">The payroll month end date</param>
    Private Function GetEmployeeDueVacationDaysCountForPayrollCalculation(Employee As Employee, MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean, EmployeeVacationPeriodStartDate As Date, EmployeeVacationPeriodEndDate As Date, PayrollMonthEndDate As Date) As Decimal
        Dim VacationsCount As Decimal
        Dim UnPaidVacations As List(Of EmployeeVacation)
        Dim UnPaidVacationDaysCount As Decimal
        Dim LeaveConversionVacations As List(Of EmployeeVacation)
        Dim LeaveConversionVacationsDaysCount As Decimal

        ' Due takes every unpaid type plus any paid type that affects the due salary. A type that
        ' is both is still taken once, since this is one filter.
        UnPaidVacations = GetEmployeeRegularVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, EmployeeVacationPeriodStartDate, EmployeeVacationPeriodEndDate).Where(Function(Vacation) Vacation.VacationType.Paid = False OrElse Vacation.VacationType.AffectsDueSalary = True).ToList

        ' An unpaid vacation is counted here in Due mode and also in the unpaid total, so the two
        ' totals can overlap.
        UnPaidVacationDaysCount = (From Vacation In UnPaidVacations
                                   Select GetVacationItemAffectingPayrollRegularSalaryCount(Employee, Vacation, EmployeeVacationType.Due, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)).Sum

        LeaveConversionVacations = GetEmployeeLeaveConversionVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PayrollMonthEndDate, PayrollMonthEndDate).Where(Function(Vacation) Vacation.VacationType.Paid = False OrElse Vacation.VacationType.AffectsDueSalary = True).ToList

        LeaveConversionVacationsDaysCount = (From Vacation In LeaveConversionVacations
                                             Select GetVacationItemAffectingPayrollRegularSalaryCount(Employee, Vacation, EmployeeVacationType.Due, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)).Sum

        VacationsCount = UnPaidVacationDaysCount + LeaveConversionVacationsDaysCount
        Return VacationsCount
    End Function

    ''' <summary>
    ''' Get the accrued paid vacation days value on off days when they are paid for the employee during the payroll period 
    ''' </summary>
    ''' <param name="Employee">The employee object</param>
    ''' <param name="MonthDaysModeCode">The month days mode to use to calculate the daily amount</param>
    ''' <param name="AccruedVacationOnOffDaysPaid">Flag stating whether accrued vacations on off days are paid</param>
    ''' <param name="EmployeeVacationPeriodStartDate">Employee vacation period start date</param>
    ''' <param name="EmployeeVacationPeriodEndDate">Employee vacation period end date</param>
    ''' <param name="PayrollMonthEndDate">The payroll month end date</param>
    Private Function GetEmployeeAccruedPaidVacationDaysOnOffDayCountForPayrollCalculation(Employee As Employee, MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean, EmployeeVacationPeriodStartDate As Date, EmployeeVacationPeriodEndDate As Date, PayrollMonthEndDate As Date) As Decimal
        ' Only types that are both Paid and Accrued are taken, from both sources.
        ' AccruedVacationOnOffDaysPaid is not tested here; it is only passed on to the per-item
        ' calls.
        Dim VacationCount As Decimal
        Dim Vacations As IQueryable(Of EmployeeVacation)
        Dim PaidRegularVacations As IEnumerable(Of EmployeeVacation)
        Dim PaidLeaveConversionVacations As IEnumerable(Of EmployeeVacation)
        Dim PaidVacations As IEnumerable(Of EmployeeVacation)
        Dim VacationItemsAffectingPayrollRegularSalary As IEnumerable(Of EmployeeVacation)

        '   This case was not applied before, now all vacations affecting the regular salary
        '   no matter its type (paid/unpaid/due) but are marked as accured, 
        '   meaning that their days count included on off days, and should be costed to the regular salary.

        Vacations = GetEmployeeRegularVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, EmployeeVacationPeriodStartDate, EmployeeVacationPeriodEndDate)

        ' Vacations is an IQueryable, so this filter becomes part of the database query.
        ' AsEnumerable only moves the later operators into memory.
        PaidRegularVacations = Vacations.Where(Function(Vacation) Vacation.VacationType.Paid = True AndAlso Vacation.VacationType.Accrued = True).AsEnumerable

        PaidLeaveConversionVacations = GetEmployeeLeaveConversionVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PayrollMonthEndDate, PayrollMonthEndDate).Where(Function(Vacation) Vacation.VacationType.Paid = True AndAlso Vacation.VacationType.Accrued = True).AsEnumerable

        ' Concat keeps every item of both sequences, so an item returned by both lookups would be
        ' counted twice.
        PaidVacations = PaidRegularVacations.Concat(PaidLeaveConversionVacations)

        ' IsVacationItemAffectingPayrollRegularSalary is a local method, so this filter has to run
        ' in memory. The AsEnumerable calls above make it so, and ToList runs both queries once,
        ' before the count.
        VacationItemsAffectingPayrollRegularSalary = (From Vacation In PaidVacations
                                                      Where IsVacationItemAffectingPayrollRegularSalary(Employee, Vacation, EmployeeVacationType.Paid, MonthDaysModeCode, AccruedVacationOnOffDaysPaid) = True
                                                      Select Vacation).ToList

        ' Only this count passes the trailing True argument; the other three methods use the
        ' shorter call.
        VacationCount = (From Vacation In VacationItemsAffectingPayrollRegularSalary
                         Select GetVacationItemAffectingPayrollRegularSalaryCount(Employee, Vacation, EmployeeVacationType.Paid, MonthDaysModeCode, AccruedVacationOnOffDaysPaid, True)).Sum

        Return VacationCount
    End Function

#End Region
End Class
End Namespace
