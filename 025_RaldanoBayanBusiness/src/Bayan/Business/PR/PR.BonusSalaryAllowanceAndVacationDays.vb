' Bayan PR helpers for the bonus salary allowance and the vacation days that affect an allowance, which the
' other Bayan PR files call; they follow the Daltedex line's PR in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence
Imports System.Data.Entity
Imports System.Linq.Expressions
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.ST

Namespace Bayan.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' Runs the bonus salary allowance for one employee and pay month and writes the result
        ''' into the monthly payroll; the amount itself comes from GetEmployeeBonusSalaryAllowance,
        ''' and this method only decides whether to store it and how to round it.
        ''' </summary>
        Public Sub CalculateEmployeeBonusSalaryAllowance(ByVal Employee As Entities.Employee,
                                                         ByVal PayrollMonth As Entities.PayrollMonth,
                                                           ByVal MonthlyPayroll As Entities.MonthlyPayroll,
                                                           ByVal MonthDaysMode As String,
                                                           ByVal AccruedVacationsOnOffDaysPaid As Boolean,
                                                           ByVal PayrollCalulationMode As String,
                                                           ByVal BonusSalarySetup As Entities.BonusSalarySetup,
                                                           ByVal BonusSalaryAllowance As Entities.Allowance,
                                                           ByVal BonusSalaryRules As IQueryable(Of Entities.BonusSalaryRule),
                                                           ByVal Commit As Boolean)

            Try
                ' When the setup turns bonus salary off, nothing is written and no error is
                ' raised; a missing setup object fails here and ends up in the Catch below.
                If Not BonusSalarySetup.UseBonuSalary Then Exit Sub
                If BonusSalaryAllowance Is Nothing Then Exit Sub

                ' Starts at 0 and is handed to GetEmployeeBonusSalaryAllowance; whatever it holds
                ' after that call is what gets recorded as the entitlement vacation days.
                Dim AllowanceEntitlementVacationDays As Decimal = 0
                Dim AllowanceMonthAccrualVacations As Decimal

                AllowanceMonthAccrualVacations = GetEmployeeBonusSalaryAllowance(Employee, PayrollMonth, MonthlyPayroll,
                                                                              MonthDaysMode, AccruedVacationsOnOffDaysPaid,
                                                                              PayrollCalulationMode, BonusSalarySetup, BonusSalaryAllowance,
                                                                              BonusSalaryRules, AllowanceEntitlementVacationDays)
                ' Only a positive amount reaches the payroll, so a zero or negative result leaves
                ' the allowance row untouched.
                If AllowanceMonthAccrualVacations > 0 Then
                    ' The amount is rounded to the employee currency's decimal places, with halves
                    ' away from zero (with 2 decimals, 123.455 becomes 123.46). The pay month is
                    ' passed as both the start and the end month, and Commit is passed through
                    ' unchanged.
                    UpdateEmployeeMonthlyPayrollAllowance(Employee, MonthlyPayroll, PayrollMonth.PayMonth,
                                                          PayrollMonth.PayMonth, BonusSalaryAllowance.AllowanceCode, Nothing,
                                                          Math.Round(AllowanceMonthAccrualVacations, Employee.Currency.CurrencyDecimals, MidpointRounding.AwayFromZero), 0,
                                                          AllowanceEntitlementVacationDays, Commit)
                End If

            Catch ex As Exception
                ' Every failure becomes a PayrollCalculationException. Its title is the lexicon
                ' text for this method's name, and its message is the inner exception's message
                ' when there is one, otherwise the exception's own message.
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeBonusSalaryAllowance").LexiconValue,
                                                      If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try

        End Sub
        ''' <summary>
        ''' The vacation days that reduce the given allowance in the pay period, off days left out:
        ''' the regular vacations ("N") linked to the allowance count their days inside the period,
        ''' and leaves ("L") that start on the payroll month's last day count their full days.
        ''' </summary>
        Private Function GetEmployeeVacationDaysAffectingAllowanceExcludingOffDays(Employee As Employee, PayrollMonth As PayrollMonth, VacationPeriodStartDate As Date, VacationPeriodEndDate As Date,
                                                                           AllowanceCode As String, VacationTypeCode As String, ExceedingEntitlment As Boolean) As Decimal

            ' AndAlso binds tighter than OrElse, so a vacation is kept when it is either ("N", has
            ' an end date, and overlaps the period) or ("L" and starts on the payroll month's end
            ' date). A kept vacation must also be linked to the allowance through its vacation
            ' type with the same exceeding-entitlement flag. A VacationTypeCode of Nothing accepts
            ' every type. Credit vacations are dropped.
            Dim EmployeeVacations As List(Of EmployeeVacation) = GetHR.GetEmployeeVacations(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber).Where(Function(EV) EV.AdjustmentFlag = "N" AndAlso
                                                                                                                      EV.StartDate <= VacationPeriodEndDate AndAlso EV.EndDate.HasValue AndAlso EV.EndDate >= VacationPeriodStartDate OrElse
                                                                                                                      EV.AdjustmentFlag = "L" AndAlso EV.StartDate = PayrollMonth.EndDate) _
                                                                                 .Where(Function(EV) EV.VacationType.AllowanceVacationTypes.Any(Function(x) x.AllowanceCode = AllowanceCode AndAlso x.ExceedingEntitlementOnly = ExceedingEntitlment AndAlso
                                                                                                                                     (VacationTypeCode Is Nothing OrElse x.VacationTypeCode = VacationTypeCode))) _
                                                                                 .Where(Function(EV) EV.Credit = False).ToList()

            ' Each "N" vacation counts only its prorated share inside the period, while each "L"
            ' vacation counts its whole Days field. Example: an "N" vacation of 10 VacationDays
            ' running Jan 28 to Feb 6, with a Feb 1 to 28 period, adds 6.
            Return EmployeeVacations.Where(Function(EV) EV.AdjustmentFlag = "N").Sum(Function(EV) GetVacationDaysWithinPeriod(EV, VacationPeriodStartDate, VacationPeriodEndDate)) +
                   EmployeeVacations.Where(Function(EV) EV.AdjustmentFlag = "L").Sum(Function(EV) EV.Days)

        End Function

        ''' <summary>
        ''' The share of a vacation's days (VacationDays, off days already left out) that falls
        ''' inside the period, in proportion to its calendar days.
        ''' </summary>
        Private Function GetVacationDaysWithinPeriod(EmployeeVacation As EmployeeVacation, PeriodStartDate As Date, PeriodEndDate As Date) As Decimal
            ' An open-ended vacation contributes nothing.
            If Not EmployeeVacation.EndDate.HasValue Then Return Decimal.Zero
            ' The count is inclusive of both ends: Jan 28 to Feb 6 gives 9 + 1 = 10 calendar days.
            Dim CalendarDays As Integer = DateDiff(DateInterval.Day, EmployeeVacation.StartDate, EmployeeVacation.EndDate.Value) + 1
            ' The overlap is the vacation clipped to the period, the later of the two starts to
            ' the earlier of the two ends.
            Dim FromDate As Date = If(EmployeeVacation.StartDate > PeriodStartDate, EmployeeVacation.StartDate, PeriodStartDate)
            Dim ToDate As Date = If(EmployeeVacation.EndDate.Value < PeriodEndDate, EmployeeVacation.EndDate.Value, PeriodEndDate)
            ' Also inclusive; this comes out at zero or below when the vacation lies wholly
            ' outside the period, and the next line turns that case into 0.
            Dim OverlapDays As Integer = DateDiff(DateInterval.Day, FromDate, ToDate) + 1
            If CalendarDays <= 0 OrElse OverlapDays <= 0 Then Return Decimal.Zero
            ' This is decimal arithmetic, so fractions are kept: 8 VacationDays over 10 calendar
            ' days with 6 overlapping gives 4.8.
            Return EmployeeVacation.VacationDays * OverlapDays / CalendarDays
        End Function

        ''' <summary>
        ''' The days of the vacation type still within entitlement for the month: the balance the
        ''' month opens with, plus the days of this type's regular vacations that start in the
        ''' period and run past its end (their days after the period end belong to next month).
        ''' </summary>
        Private Function GetVacationDaysAffectingAllowanceForOpenBalance(ByVal Employee As Entities.Employee,
                                                                                    ByVal PayrollMonth As Entities.PayrollMonth,
                                                                                    ByVal VacationPeriodStartDate As Date,
                                                                                    ByVal VacationPeriodEndDate As Date,
                                                                                    ByVal MonthEndDate As Date,
                                                                                    ByVal AllowanceCode As String,
                                                                                    ByVal VacationTypeCode As String,
                                                                                    ByVal MonthDaysModeCode As String,
                                                                                    ByVal AccruedVacationsOnOffDaysPaid As Boolean) As Decimal

            ' Only regular, non-credit vacations of this type that start inside the period and end
            ' after it count here. Each adds the days left over past the period end. Example: 10
            ' VacationDays running Feb 25 to Mar 6, with a Feb 1 to 28 period, has 10 × 4 / 10 = 4
            ' days inside, so 6 are added.
            Dim AllowanceVacationsAddedNextBalance As Decimal = Employee.EmployeeVacations _
                .Where(Function(EV) EV.AdjustmentFlag = "N" AndAlso EV.Credit = False AndAlso EV.VacationTypeCode = VacationTypeCode AndAlso
                                    EV.StartDate >= VacationPeriodStartDate AndAlso EV.StartDate <= VacationPeriodEndDate AndAlso
                                    EV.EndDate.HasValue AndAlso EV.EndDate > VacationPeriodEndDate) _
                .Sum(Function(EV) EV.VacationDays - GetVacationDaysWithinPeriod(EV, VacationPeriodStartDate, VacationPeriodEndDate))

            ' The carried-over days are added to the balance that GetEmployeeVacationsOpenBalance
            ' gives for this vacation type.
            Return GetEmployeeVacationsOpenBalance(Employee, PayrollMonth, VacationTypeCode) + AllowanceVacationsAddedNextBalance

        End Function

    End Class

End Namespace
