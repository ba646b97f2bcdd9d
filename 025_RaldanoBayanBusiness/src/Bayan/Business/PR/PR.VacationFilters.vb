Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.PR

    ''' <summary>
    ''' The small predicates and selectors that the PR files pass with AddressOf (vacation balances,
    ''' days off, overtime totals), and the PR's other small private helpers.
    ''' Vacation adjustment flags, as HR sets them: "N" a taken vacation, "D" a credit (days added),
    ''' "A" an adjustment, "L" a leave on the month's last day.
    ''' </summary>
    Partial Public Class PR

        Private Const cEmployeeVacationAdjustmentFlagLastDayLeave As String = "L"

#Region "Vacation balances"

        ''' <summary>
        ''' The entries of the previous month's end date that open the new year's balance: the
        ''' credits the system added (the year-end auto credit).
        ''' </summary>
        Private Function OpenBalanceVacationFilter(ByVal EmployeeVacation As EmployeeVacation) As Boolean
            Return EmployeeVacation.Credit AndAlso EmployeeVacation.AddedBySystem
        End Function

        ''' <summary>Credits entered by a user.</summary>
        Private Function AddedVacationFilter1(ByVal EmployeeVacation As EmployeeVacation) As Boolean
            Return EmployeeVacation.Credit AndAlso EmployeeVacation.AdjustmentFlag = "D" AndAlso Not EmployeeVacation.AddedBySystem AndAlso Not EmployeeVacation.AddedByTK
        End Function

        ''' <summary>Credits the system added (accruals).</summary>
        Private Function AddedVacationFilter2(ByVal EmployeeVacation As EmployeeVacation) As Boolean
            Return EmployeeVacation.Credit AndAlso EmployeeVacation.AdjustmentFlag = "D" AndAlso EmployeeVacation.AddedBySystem
        End Function

        ''' <summary>Credits posted from timekeeping (work on off days).</summary>
        Private Function AddedVacationFilter3(ByVal EmployeeVacation As EmployeeVacation) As Boolean
            Return EmployeeVacation.Credit AndAlso EmployeeVacation.AdjustmentFlag = "D" AndAlso EmployeeVacation.AddedByTK AndAlso Not EmployeeVacation.AddedBySystem
        End Function

        Private Function AddedVacationDays1(ByVal EmployeeVacation As EmployeeVacation) As Decimal
            Return EmployeeVacation.VacationDays
        End Function

        Private Function AddedVacationDays2(ByVal EmployeeVacation As EmployeeVacation) As Decimal
            Return EmployeeVacation.VacationDays
        End Function

        Private Function AddedVacationDays3(ByVal EmployeeVacation As EmployeeVacation) As Decimal
            Return EmployeeVacation.VacationDays
        End Function

        ''' <summary>Ordinary vacations taken.</summary>
        Private Function TakenVacationFilter1(ByVal EmployeeVacation As EmployeeVacation) As Boolean
            Return Not EmployeeVacation.Credit AndAlso EmployeeVacation.AdjustmentFlag = "N"
        End Function

        ''' <summary>Leaves on the month's last day.</summary>
        Private Function TakenVacationFilter2(ByVal EmployeeVacation As EmployeeVacation) As Boolean
            Return Not EmployeeVacation.Credit AndAlso EmployeeVacation.AdjustmentFlag = cEmployeeVacationAdjustmentFlagLastDayLeave
        End Function

        Private Function TakenVacationDays1(ByVal EmployeeVacation As EmployeeVacation) As Decimal
            Return EmployeeVacation.VacationDays
        End Function

        Private Function TakenVacationDays2(ByVal EmployeeVacation As EmployeeVacation) As Decimal
            Return EmployeeVacation.VacationDays
        End Function

#End Region

#Region "Days off within vacations"

        ''' <summary>A vacation that holds whole days off.</summary>
        Private Function HasFullDaysOff(ByVal EmployeeVacation As EmployeeVacation) As Boolean
            Return EmployeeVacation.DaysOffCount > 0
        End Function

        ''' <summary>A vacation with a half day off at its start and none at its end.</summary>
        Private Function HasNormalEndDiffHalfDaysOff(ByVal EmployeeVacation As EmployeeVacation) As Boolean
            Return EmployeeVacation.StartHalfDayOffCount > 0 AndAlso EmployeeVacation.EndHalfDayOffCount = 0
        End Function

        ''' <summary>A vacation with a half day off at its end (its start half day is counted with it).</summary>
        Private Function HasDifferentEndHalfAndFullDaysOff(ByVal EmployeeVacation As EmployeeVacation) As Boolean
            Return EmployeeVacation.EndHalfDayOffCount > 0
        End Function

#End Region

#Region "Overtime"

        ''' <summary>Accrued overtime is paid as days.</summary>
        Private Function OvertimeDaysFilter(ByVal Overtime As Overtime) As Boolean
            Return Overtime.Accrued
        End Function

        Private Function OvertimeDaysSelector(ByVal Overtime As Overtime) As Decimal?
            Return Overtime.OTDays
        End Function

        ''' <summary>Overtime that is not accrued is paid as an amount.</summary>
        Private Function OvertimeAmountFilter(ByVal Overtime As Overtime) As Boolean
            Return Not Overtime.Accrued
        End Function

        Private Function OvertimeAmountSelector(ByVal Overtime As Overtime) As Decimal
            Return Overtime.OTAmount
        End Function

#End Region

        Private Function SelectAllowanceVacationTypeCode(ByVal AllowanceVacationType As AllowanceVacationType) As String
            Return AllowanceVacationType.VacationTypeCode
        End Function

        ''' <summary>
        ''' A dependant's age in whole years, at the payroll month's first date when the basis is
        ''' "F" (first date), else at its last date.
        ''' </summary>
        Private Function GetDependantAge(ByVal PayrollMonth As PayrollMonth, ByVal BirthDate As Date?, ByVal DependantAgeBasis As String) As Integer
            Dim AtDate As Date = If(DependantAgeBasis = "F", PayrollMonth.FirstDate, PayrollMonth.LastDate)
            Dim Age As Integer = AtDate.Year - BirthDate.Value.Year
            If BirthDate.Value.Date > AtDate.AddYears(-Age) Then Age -= 1
            Return Age
        End Function

        ''' <summary>
        ''' An increase is an increase record with a positive amount. Unposted movements are always
        ''' included; posted ones only if posted in this PayMonth (as the monthly decreases).
        ''' </summary>
        Private Function GetMonthlyIncreaseMovements(ClusterCode As String, PropertyCode As String, PayMonth As String) As IQueryable(Of EmployeeMovement)
            Dim EmployeeMovementPrst As New EmployeeMovementPrst(DataContext)
            Return EmployeeMovementPrst.GetAll().Where(Function([M]) [M].ClusterCode = ClusterCode AndAlso [M].PropertyCode = PropertyCode AndAlso [M].EmployeeMovementIncreas IsNot Nothing AndAlso [M].EmployeeMovementIncreas.IncreaseAmount > Decimal.Zero AndAlso ([M].Posted = False OrElse [M].PayMonth = PayMonth))
        End Function

    End Class

End Namespace
