' Computes how many chargeable days fall between an employee's termination date and a later
' termination calculation date, and checks the rules for terminating or reinstating an employee.
' The day count walks month-long windows up to the calculation date. A full calendar month counts
' payroll days minus monthly off days. A partial window counts calendar days minus scheduled off
' days from the TK manager. Both validators throw a specific exception at the first rule that
' fails. They read property setup, user flags and the current payroll month through ST and the
' class's own helpers.
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Business.TK
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Interfaces
Imports Raldano.Core

Namespace Daltedex.Business.HR
    Partial Public Class HR
        Inherits Raldano.Daltedex.Base.BusinessManagerBase
        Implements Raldano.Daltedex.Interfaces.HR.IHR

        ''' <summary>
        ''' Expects Employee.TerminationDate to have a value and Employee.LastCareerTermination to
        ''' be set. The first window runs from the day after termination to the payroll month's
        ''' LastDate; the loop then adds windows up to the calculation date.
        ''' </summary>
        Private Function GetFutureTerminationEmployeeExtraDaysExcludingOffDays(Employee As Employee, PayrollMonth As PayrollMonth) As Integer

            Dim EmployeeExcludedDaysExcludingOffDaysCount = 0

            Dim PayrollDays = CInt(PayrollMonth.MonthPayrollDays)
            Dim EmployeeOffDaysPerMonth = CInt(Employee.OffDaysPerMonth)
            ' For example, 30 payroll days minus 4 off days gives 26, the amount credited for
            ' every full calendar month.
            Dim ExtraDayPerMonth = PayrollDays - EmployeeOffDaysPerMonth

            Dim StartDate = DateAdd(DateInterval.Day, 1, Employee.TerminationDate.Value)
            Dim EndDate = PayrollMonth.LastDate

            Dim ScheduleOffDays = 0

            ' If termination falls on or after the payroll month's last date, the first window is
            ' empty and contributes nothing.
            If StartDate <= EndDate Then
                ' For example, termination on 14 June with LastDate 30 June gives 15 to 30 June:
                ' 16 days minus the scheduled off days. Termination on 31 May gives all of June,
                ' which counts as 26.
                If StartDate.Month = EndDate.Month AndAlso StartDate.Day = 1 AndAlso EndDate.Day = Date.DaysInMonth(StartDate.Year, StartDate.Month) Then
                    EmployeeExcludedDaysExcludingOffDaysCount = ExtraDayPerMonth
                Else
                    ScheduleOffDays = GetTK.GetEmployeeScheduledOffDaysCountOnPeriod(Employee, StartDate, EndDate)
                    EmployeeExcludedDaysExcludingOffDaysCount = CInt(DateDiff(DateInterval.Day, StartDate, EndDate) + 1 - ScheduleOffDays)
                End If
            End If

            ' Each window ends the day before the next T, so windows stay contiguous even when
            ' AddMonths clamps a 31st to a shorter month.
            Dim T = DateAdd(DateInterval.Day, 1, EndDate)
            Do While T < Employee.LastCareerTermination.TerminationCalculationDate
                StartDate = T
                EndDate = DateAdd(DateInterval.Day, -1, T.AddMonths(1))

                ' The clamp makes the last window end on the calculation date, including that day
                ' in the count.
                If EndDate > Employee.LastCareerTermination.TerminationCalculationDate Then
                    EndDate = CDate(Employee.LastCareerTermination.TerminationCalculationDate)
                End If

                If StartDate <= EndDate Then

                    ' For example, with EndDate 30 June and calculation date 15 August, July
                    ' counts 26. The August window, 1 to 15 August, counts 15 minus scheduled off
                    ' days.
                    If StartDate.Month = EndDate.Month AndAlso StartDate.Day = 1 AndAlso EndDate.Day = Date.DaysInMonth(StartDate.Year, StartDate.Month) Then
                        EmployeeExcludedDaysExcludingOffDaysCount += ExtraDayPerMonth
                    Else
                        ScheduleOffDays = GetTK.GetEmployeeScheduledOffDaysCountOnPeriod(Employee, StartDate, EndDate)
                        EmployeeExcludedDaysExcludingOffDaysCount += CInt(DateDiff(DateInterval.Day, StartDate, EndDate) + 1 - ScheduleOffDays)
                    End If
                End If


                T = DateAdd(DateInterval.Month, 1, T)
            Loop

            Return EmployeeExcludedDaysExcludingOffDaysCount
        End Function
#Region "Validations"

        ''' <summary>
        ''' Checks run in order, and the first failing check ends validation with its exception.
        ''' </summary>
        Private Sub ValidateTerminateTransaction(ByRef Employee As Employee, CareerTermination As CareerTermination, UserID As Integer)
            Dim Property0 = GetST.GetProperty(CareerTermination.ClusterCode, CareerTermination.PropertyCode)

            Dim UserFlags = GetST.GetUserFlags(Employee.ClusterCode, Employee.PropertyCode, UserID)

            ' And evaluates both operands; a blocked property is passed only by users whose flags
            ' include CanBlockHumanResources.
            If Property0.HRBlocked And Not UserFlags.CanBlockHumanResources Then
                Throw New HumanResourcesIsBlockedException
            End If

            Dim CurrentPayrollMonth = GetCurrentPayrollMonth(CareerTermination.ClusterCode, CareerTermination.PropertyCode)

            If Employee.EmployeeStateCode = "T" Then
                Throw New EmployeeAlreadyTerminatedException
            End If


            Dim employeeSuspensions = GetEmployeeSuspensions(CareerTermination.ClusterCode, CareerTermination.PropertyCode, CareerTermination.EmployeeNumber)


            ' AndAlso binds tighter than OrElse, so any suspension rejects a movement date inside
            ' its start-inclusive, end-exclusive span or on or before its start. For example, for
            ' a suspension from 1 to 10 March, 5 March and 20 February fail and 10 March passes.
            If employeeSuspensions.Where(Function(Suspension) CareerTermination.MovementDate >= Suspension.StartDate AndAlso CareerTermination.MovementDate < Suspension.EndDate OrElse CareerTermination.MovementDate <= Suspension.StartDate).FirstOrDefault() IsNot Nothing Then
                Throw New TerminationDateMustBeGreaterThanOrEqualSuspensionDateException

            End If
            If CareerTermination.MovementDate < Employee.StartDate Then
                Throw New TerminationDateMustBeGreaterThanEmployeeStartDateException
            End If

            Dim c = Employee.CareerTerminations.AsQueryable()

            ' Two terminations with the same movement date count as a duplicate key.
            If c.Count(Function(x) x.MovementDate = CareerTermination.MovementDate) > 0 Then
                Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of CareerTermination, Date)(Function(T) T.MovementDate))
            End If
            ' A movement date carrying a time of day, such as 5 March 14:00, is rejected.
            If CareerTermination.MovementDate <> CareerTermination.MovementDate.Date Then
                Throw New InvalidValueException(MainHelper.GetPropertyName(Of CareerTermination, Date)(Function(T) T.MovementDate))
            End If


            Dim PreviousPayrollMonth = GetST.GetPreviousPayrollMonthByFirstDate(CareerTermination.ClusterCode, CareerTermination.PropertyCode, CurrentPayrollMonth.FirstDate)
            ' Only a date in the previous payroll month is tolerated here; any other exception
            ' from ValidateEmployeeTerminationDate propagates to the caller.
            Try
                ValidateEmployeeTerminationDate(CareerTermination.ClusterCode, CareerTermination.PropertyCode, CareerTermination.EmployeeNumber, CareerTermination.MovementDate, PreviousPayrollMonth, CurrentPayrollMonth, Property0.HRSetup.AllowTerminationOnClosedMonth)
            Catch ex As EmployeeTerminationDateInPreviousPayrollMonthException

            End Try

            ' Nothing for a Date is its default value, so an unset movement date is rejected.
            If CareerTermination.MovementDate = Nothing Then
                Throw New InvalidValueException(MainHelper.GetPropertyName(Of CareerTermination, Date)(Function(T) T.MovementDate), Employee.EmployeeNumber)
            End If
            ' A calculation date that is present but equal to the default Date is treated as
            ' invalid.
            If CareerTermination.TerminationCalculationDate IsNot Nothing AndAlso CareerTermination.TerminationCalculationDate = New Date Then
                Throw New InvalidValueException(MainHelper.GetPropertyName(Of CareerTermination, Date?)(Function(T) T.TerminationCalculationDate), Employee.EmployeeNumber)
            End If

            ' The calculation date must be a whole date that is either equal to the movement date
            ' or in a later month. With movement on 10 March, 20 March and 5 March both fail,
            ' while 10 March and 2 April pass.
            If Property0.PayrollSetup.AllowFutureTerminationCalculation Then
                If CareerTermination.TerminationCalculationDate Is Nothing Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of CareerTermination, Date?)(Function(T) T.TerminationCalculationDate))
                ElseIf CareerTermination.TerminationCalculationDate.Value.Date <> CareerTermination.TerminationCalculationDate Then
                    Throw New InvalidValueException(MainHelper.GetPropertyName(Of CareerTermination, Date?)(Function(T) T.TerminationCalculationDate))
                ElseIf CareerTermination.TerminationCalculationDate > CareerTermination.MovementDate AndAlso CareerTermination.TerminationCalculationDate.Value.Month = CareerTermination.MovementDate.Month AndAlso CareerTermination.TerminationCalculationDate.Value.Year = CareerTermination.MovementDate.Year Then
                    Throw New TerminationDateAndTerminationCalculationInSameMonthException

                ElseIf CareerTermination.TerminationCalculationDate < CareerTermination.MovementDate Then
                    Throw New TerminationCalculationDateMustBeGreaterThanTerminationDateException


                End If


            End If
        End Sub

        ''' <summary>
        ''' Shares the HR-blocked rule with termination. It also refuses reinstatement for a blocked
        ''' employee, an employee already current, or one with a termination calculation this month.
        ''' </summary>
        Private Sub ValidateUnTerminateTransaction(Employee As Employee, ByVal pmCareerTermination As CareerTermination, UserID As Integer)
            Dim Property0 = GetST.GetProperty(Employee.ClusterCode, Employee.PropertyCode)

            Dim UserFlags = GetST.GetUserFlags(Employee.ClusterCode, Employee.PropertyCode, UserID)

            Dim CurrentPayrollMonth = GetCurrentPayrollMonth(Employee.ClusterCode, Employee.PropertyCode)

            If Property0.HRBlocked And Not UserFlags.CanBlockHumanResources Then
                Throw New HumanResourcesIsBlockedException
            End If

            ' Blocking is checked for the current payroll month only.
            If IsEmployeeBlocked(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, CurrentPayrollMonth.PayMonth) Then
                Throw New EmployeeIsBlockedException
            End If

            If Employee.EmployeeStateCode = "C" Then
                Throw New EmployeeAlreadyCurrentException
            End If

            ' A termination calculation in the current pay month prevents reinstatement.
            If Employee.HasTerminationCalculation(CurrentPayrollMonth.PayMonth) Then
                Throw New EmployeeHasTerminationCalculationException
            End If
            ' Budget validation runs only when the property setup asks for it, using the current
            ' payroll month's year and the employee's unit, occupation and salary.
            If Property0.HRSetup.CheckAgainstJobBudgets Then
                ValidateBudget(Employee.ClusterCode, Employee.PropertyCode, CurrentPayrollMonth.FirstDate.Year, CInt(Employee.UnitID), Employee.OccupationCode, Employee.EmployeeNumber, CDec(Employee.CurrentBasicSalary), Employee.CurrencyCode, Property0.PayrollSetup.MasterCurrencyCode, CurrentPayrollMonth, True, False)
            End If
        End Sub

#End Region

    End Class


End Namespace
