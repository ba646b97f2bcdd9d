' Works out vacation-day figures that feed recurring allowances and the bonus-salary allowance for
' one payroll month, as part of the PR business manager. The two private functions filter an
' employee's vacations against a vacation period and sum day counts that the EmployeeVacation
' entity methods compute, passing the localized "Vacation" lexicon value into each of them. One
' function gives the days affecting an allowance inside the period. The other gives an open
' balance carried past the period end. The public view method resolves the month, payroll setup
' and employee before it delegates, and the bonus-salary routine writes a rounded amount to the
' monthly payroll.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.AnonymousTypes
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Interfaces.PR
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence
Imports System.Data.Entity
Imports System.Linq.Expressions
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Interfaces.ST

Namespace Daltedex.Business.PR
    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

#Region "Private Methods"
#Region "Employee Recurring Allowances - by payroll month"
        ''' <summary>
        ''' Returns the vacation days inside the period that affect AllowanceCode. It sums vacations
        ''' closing inside the period, the exceeding-entitlement parts of vacations that cross
        ''' either period boundary, and the days of every vacation starting on the payroll month's
        ''' end date. A Nothing VacationTypeCode matches any vacation type.
        ''' </summary>
        Private Function GetEmployeeVacationDaysAffectingAllowanceExcludingOffDays(Employee As Employee, PayrollMonth As PayrollMonth, VacationPeriodStartDate As Date, VacationPeriodEndDate As Date,
                                                                           AllowanceCode As String, VacationTypeCode As String, ExceedingEntitlment As Boolean) As Decimal


            Dim EmployeeVacationDaysAffectingAllowance As Decimal
            Dim AllowanceVacation As Decimal
            Dim AllowanceVacationExceedingEntitlement As Decimal

            Dim AllowanceVacationExceedingEntitlementClosingBalance As Decimal
            Dim AllowanceVacationExceedingEntitlementOpenBalance As Decimal

            ' AndAlso binds tighter than OrElse, so a vacation qualifies in two ways. It can be an
            ' "N" record with an end date that overlaps the period, or an "L" record starting
            ' exactly on the payroll month end date. Both kinds must then carry an
            ' allowance-vacation-type row matching the allowance code and the
            ' exceeding-entitlement flag, and credit records are dropped.
            Dim EmployeeVacations As List(Of EmployeeVacation) = GetHR.GetEmployeeVacations(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber).Where(Function(EV) EV.AdjustmentFlag = "N" AndAlso
                                                                                                                      EV.StartDate <= VacationPeriodEndDate AndAlso EV.EndDate.HasValue AndAlso EV.EndDate >= VacationPeriodStartDate OrElse
                                                                                                                      EV.AdjustmentFlag = "L" AndAlso EV.StartDate = PayrollMonth.EndDate) _
                                                                                 .Where(Function(EV) EV.VacationType.AllowanceVacationTypes.Any(Function(x) x.AllowanceCode = AllowanceCode AndAlso x.ExceedingEntitlementOnly = ExceedingEntitlment AndAlso
                                                                                                                                     (VacationTypeCode Is Nothing OrElse x.VacationTypeCode = VacationTypeCode))) _
                                                                                 .Where(Function(EV) EV.Credit = False).ToList()

            ' Records whose flag equals the last-day-leave constant are removed here. This set is
            ' used for vacations that close inside the period.
            Dim AllowanceEmployeeVacationsAllowanceClosingDate As List(Of EmployeeVacation) = EmployeeVacations.Where(Function(EV) EV.AdjustmentFlag <> cEmployeeVacationAdjustmentFlagLastDayLeave).ToList()

            ' "L" records are removed before the open-balance calculation. They are only counted
            ' through the last-day-of-month sum further down.
            Dim AllowanceEmployeeVacationsAllowanceOpeningDate As List(Of EmployeeVacation) = EmployeeVacations.Where(Function(EV) EV.AdjustmentFlag <> "L").ToList()

            ' Counts vacations whose end date falls inside the period. For each one, the entity
            ' method supplies its payroll-month days without off days.
            AllowanceVacation = AllowanceEmployeeVacationsAllowanceClosingDate.Where(Function(EV) EV.EndDate >= VacationPeriodStartDate AndAlso EV.EndDate <= VacationPeriodEndDate).  ' End Date within month
                                                                     Select(Function(EV) EV.GetPayrollMonthVacationDaysExcludingOffDays(New AnonymousTypes.SystemLexicon("Vacation") _
                                                                     .LexiconValue)).Sum()

            ' Vacations that began before the period and end inside it contribute only their
            ' exceeding-entitlement days counted from the period start. GetValueOrDefault turns a
            ' null sum into 0.
            AllowanceVacationExceedingEntitlementClosingBalance = AllowanceEmployeeVacationsAllowanceClosingDate.Where(Function(EV) EV.StartDate < VacationPeriodStartDate AndAlso
                                                                                             EV.EndDate >= VacationPeriodStartDate AndAlso EV.EndDate <= VacationPeriodEndDate) _
                                                                          .Select(Function(EV) EV.GetPayrollMonthExceedingEntitlementVacationDaysFromMonthStartExcludingOffDays(New AnonymousTypes.SystemLexicon("Vacation").LexiconValue,
                                                                               VacationPeriodStartDate)).Sum().GetValueOrDefault()

            ' Vacations that start inside the period and end after it contribute their
            ' exceeding-entitlement days up to the period end. Open-ended records are excluded by
            ' the IsNot Nothing test.
            AllowanceVacationExceedingEntitlementOpenBalance = AllowanceEmployeeVacationsAllowanceOpeningDate.Where(Function(EV) EV.StartDate >= VacationPeriodStartDate AndAlso
                                                                                                 EV.StartDate <= VacationPeriodEndDate AndAlso
                                                                              EV.EndDate IsNot Nothing AndAlso EV.EndDate > VacationPeriodEndDate).
                                                                   Select(Function(EV) EV.GetPayrollMonthExceedingEntitlementVacationDaysToMonthEndExcludingOffDays(New AnonymousTypes.SystemLexicon("Vacation").LexiconValue,
                                                                                                VacationPeriodEndDate)).Sum().GetValueOrDefault()

            ' Adds the part closing inside the period to the part opening inside it. For example,
            ' 2 days at the start of the month plus 3 days at the end give 5 exceeding-entitlement
            ' days.
            AllowanceVacationExceedingEntitlement = AllowanceVacationExceedingEntitlementClosingBalance + AllowanceVacationExceedingEntitlementOpenBalance

            EmployeeVacationDaysAffectingAllowance = AllowanceVacation + AllowanceVacationExceedingEntitlement

            'vacations starts at the last day of the month
            Dim AllowanceVacationAtLastDayOfMonth As Decimal = EmployeeVacations.Where(Function(EV) EV.StartDate = PayrollMonth.EndDate) _
                                                                        .Sum(Function(EV) EV.Days) 'all vacations with fraction or not starts at the last day of the month

            ' Raw Days of every vacation starting on the payroll month end date are added without
            ' any off-day exclusion. This sum is taken from the full filtered list, so "L" records
            ' count here as well.
            EmployeeVacationDaysAffectingAllowance = EmployeeVacationDaysAffectingAllowance + AllowanceVacationAtLastDayOfMonth

            GetEmployeeVacationDaysAffectingAllowanceExcludingOffDays = EmployeeVacationDaysAffectingAllowance

        End Function

        ''' <summary>
        ''' Returns the vacation-day balance carried beyond VacationPeriodEndDate. It starts from
        ''' GetEmployeeVacationsOpenBalance and adds the normal days and off days of vacations that
        ''' run past the period. Exceeding-entitlement vacations ending exactly on MonthEndDate are
        ''' subtracted. The current business manager is handed to each entity method as HRCal.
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

            Dim EmployeeVacationsOpenBalance As Decimal
            Dim VacationDaysOpenBalance As Decimal
            Dim AllowanceVacationsAddedNextBalance As Decimal
            Dim HRCal = Me
            Dim OffDaysAffectingAllowanceCredit, NormalDaysAffectingAllowanceCredit As Boolean

            ' The credit flag for normal days is set only in month-days mode "4" when accrued
            ' vacations on off days are paid. Every other mode leaves it False.
            If MonthDaysModeCode = "4" AndAlso AccruedVacationsOnOffDaysPaid Then
                NormalDaysAffectingAllowanceCredit = True
            Else
                NormalDaysAffectingAllowanceCredit = False
            End If

            ' Takes exceeding-entitlement vacations that start inside the period and are
            ' open-ended or end after it. It also takes non-exceeding vacations that are
            ' open-ended or end after the period, whatever their start date. The entity method
            ' then returns the normal days for each one.
            Dim AllowanceVacationDaysOpenBalanceNormal = Employee.EmployeeVacations _
                               .Where(Function(EV) EV.Employee Is Employee AndAlso
                                                   (EV.ExceedingEntitlementOnly AndAlso EV.StartDate >= VacationPeriodStartDate AndAlso
                                                    EV.StartDate <= VacationPeriodEndDate AndAlso
                                                    EV.EndDate Is Nothing) OrElse
                                                   (EV.ExceedingEntitlementOnly AndAlso EV.StartDate >= VacationPeriodStartDate AndAlso
                                                    EV.StartDate <= VacationPeriodEndDate AndAlso
                                                    EV.EndDate.HasValue AndAlso EV.EndDate > VacationPeriodEndDate) OrElse
                                                   (Not EV.ExceedingEntitlementOnly AndAlso EV.EndDate Is Nothing) OrElse
                                                   (Not EV.ExceedingEntitlementOnly AndAlso EV.EndDate.HasValue AndAlso EV.EndDate > VacationPeriodEndDate)) _
                               .Select(Function(EV) EV.GetPayrollMonthVacationDaysAffectingAllowanceForOpenBalance(AllowanceCode,
                                                                                                                   VacationTypeCode,
                                                                                                                   MonthDaysModeCode,
                                                                                                                   AccruedVacationsOnOffDaysPaid,
                                                                                                                   VacationPeriodEndDate,
                                                                                                                   New AnonymousTypes.SystemLexicon("Vacation").LexiconValue,
                                                                                                                   HRCal,
                                                                                                                   NormalDaysAffectingAllowanceCredit)).Sum()

            ' This is the opposite case to the normal-days flag. In mode "4" without paid accruals
            ' only the off-day credit is set, so the two flags are never both True.
            If MonthDaysModeCode = "4" AndAlso Not AccruedVacationsOnOffDaysPaid Then
                OffDaysAffectingAllowanceCredit = True
            Else
                OffDaysAffectingAllowanceCredit = False
            End If

            ' Uses the same vacation selection as the normal-days sum but asks the entity for off
            ' days. The split lets the two credit flags treat normal days and off days
            ' differently.
            Dim AllowanceVacationDaysOpenBalanceOffDays = Employee.EmployeeVacations _
                                .Where(Function(EV) EV.Employee Is Employee AndAlso
                                                    (EV.ExceedingEntitlementOnly AndAlso EV.StartDate >= VacationPeriodStartDate AndAlso
                                                     EV.StartDate <= VacationPeriodEndDate AndAlso
                                                     EV.EndDate Is Nothing) OrElse
                                                    (EV.ExceedingEntitlementOnly AndAlso EV.StartDate >= VacationPeriodStartDate AndAlso
                                                     EV.StartDate <= VacationPeriodEndDate AndAlso
                                                     EV.EndDate.HasValue AndAlso EV.EndDate > VacationPeriodEndDate) OrElse
                                                    (Not EV.ExceedingEntitlementOnly AndAlso EV.EndDate Is Nothing) OrElse
                                                    (Not EV.ExceedingEntitlementOnly AndAlso EV.EndDate.HasValue AndAlso EV.EndDate > VacationPeriodEndDate)) _
                                .Select(Function(EV) EV.GetPayrollMonthVacationOffDaysAffectingAllowanceForOpenBalance(AllowanceCode,
                                                                                                                        VacationTypeCode,
                                                                                                                        MonthDaysModeCode,
                                                                                                                        AccruedVacationsOnOffDaysPaid,
                                                                                                                        VacationPeriodEndDate,
                                                                                                                        New AnonymousTypes.SystemLexicon("Vacation").LexiconValue,
                                                                                                                        HRCal,
                                                                                                                        OffDaysAffectingAllowanceCredit)).Sum()



            'vacations which end exactly at the month end date
            Dim AllowanceVacationDaysOpenBalanceNextMonthAllowance = Employee.EmployeeVacations _
                                                                     .Where(Function(EV) EV.Employee Is Employee AndAlso
                                                                                         EV.ExceedingEntitlementOnly AndAlso EV.EndDate = MonthEndDate AndAlso
                                                                                         EV.AllowanceVacationTypes.Any(Function(x) x.AllowanceCode = AllowanceCode AndAlso
                                                                                                                                    x.ExceedingEntitlementOnly = True) AndAlso
                                                                                         (VacationTypeCode Is Nothing OrElse EV.VacationTypeCode = VacationTypeCode)) _
                                                                     .Select(Function(EV) EV.GetPayrollMonthExceedingEntitlementVacationDaysFromMonthStartExcludingOffDays(New AnonymousTypes.SystemLexicon("Vacation").LexiconValue,
                                                                                                                                                                           VacationPeriodEndDate)).Sum()

            ' Adds normal days and off days, then removes the exceeding-entitlement days of
            ' vacations ending on MonthEndDate. For example, 6 normal days, 2 off days and 1
            ' month-end day give 7.
            AllowanceVacationsAddedNextBalance = AllowanceVacationDaysOpenBalanceNormal - AllowanceVacationDaysOpenBalanceNextMonthAllowance +
                                                                 AllowanceVacationDaysOpenBalanceOffDays

            ' The stored opening balance for this payroll month and vacation type is the base. The
            ' carried days are added to it, so an opening balance of 3 and the 7 above return 10.
            EmployeeVacationsOpenBalance = GetEmployeeVacationsOpenBalance(Employee, PayrollMonth, VacationTypeCode)

            VacationDaysOpenBalance = EmployeeVacationsOpenBalance + AllowanceVacationsAddedNextBalance

            GetVacationDaysAffectingAllowanceForOpenBalance = VacationDaysOpenBalance

        End Function

        ''' <summary>
        ''' Looks up the payroll month first and throws when it is absent, then loads the payroll
        ''' setup and the employee. The filters are passed to GetEmployeeRecurringAllowancesView,
        ''' and the list it returns is the result.
        ''' </summary>
        Public Function GetEmployeeRecurringAllowancesViewByPayrollMonth(ClusterCode As String, PropertyCode As String, EmployeeNumber As String,
                                                           PayMonth As String, IgnoreDateRange As Boolean, AllowanceMode As String,
                                                           EmployeeUnitID As Integer, EmployeeOccupationCode As String,
                                                           EmployeeGradeCode As String) As List(Of Views.Payroll.Calculation.EmployeeRecurringAllowance) Implements IPR.GetEmployeeRecurringAllowancesViewByPayrollMonth

            Dim PayrollMonth As PayrollMonth
            Dim PayrollSetup As PayrollSetup
            Dim Employee As Employee
            Dim EmployeeRecurringAllowancesView As List(Of Views.Payroll.Calculation.EmployeeRecurringAllowance)

            PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)

            ' Fails before any other lookups when the pay month has no payroll month record for
            ' this cluster and property.
            If PayrollMonth Is Nothing Then Throw New PayrollMonthIsNotExist

            PayrollSetup = GetST.GetPayrollSetup(ClusterCode, PropertyCode)
            Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            EmployeeRecurringAllowancesView = New List(Of Views.Payroll.Calculation.EmployeeRecurringAllowance)

            ' The unit, occupation and grade values are forwarded unchanged. The list that was
            ' built in the line above is replaced by the returned one.
            EmployeeRecurringAllowancesView = GetEmployeeRecurringAllowancesView(Employee, PayrollMonth, AllowanceMode,
                                                                                 PayrollSetup, EmployeeUnitID,
                                                                                 EmployeeOccupationCode, EmployeeGradeCode)


            Return EmployeeRecurringAllowancesView

        End Function

        ''' <summary>
        ''' Calculates the bonus-salary allowance for one employee and month. It stores the amount
        ''' in the monthly payroll only when the amount is positive. Commit is forwarded to the
        ''' update call.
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
                                                           ByVal Commit As Boolean) Implements IPR.CalculateEmployeeBonusSalaryAllowance

            Try
                ' Does nothing when bonus salary is switched off in the setup or no bonus-salary
                ' allowance is defined. No payroll record is touched in either case.
                If Not BonusSalarySetup.UseBonuSalary Then Exit Sub
                If BonusSalaryAllowance Is Nothing Then Exit Sub

                ' Starts at 0 and is passed both to the calculation and to the update. The update
                ' therefore records whatever value the variable holds after the calculation
                ' returns.
                Dim AllowanceEntitlementVacationDays As Decimal = 0
                Dim AllowanceMonthAccrualVacations As Decimal

                AllowanceMonthAccrualVacations = GetEmployeeBonusSalaryAllowance(Employee, PayrollMonth, MonthlyPayroll,
                                                                              MonthDaysMode, AccruedVacationsOnOffDaysPaid,
                                                                              PayrollCalulationMode, BonusSalarySetup, BonusSalaryAllowance,
                                                                              BonusSalaryRules, AllowanceEntitlementVacationDays)
                ' Zero or negative results are skipped, so no allowance line is written for them.
                If AllowanceMonthAccrualVacations > 0 Then
                    ' The pay month is used for both month arguments, and the vacation type is
                    ' passed as Nothing. The amount is rounded to the employee currency's decimals
                    ' with midpoint away from zero, so with 2 decimals 12.345 is stored as 12.35.
                    UpdateEmployeeMonthlyPayrollAllowance(Employee, MonthlyPayroll, PayrollMonth.PayMonth,
                                                          PayrollMonth.PayMonth, BonusSalaryAllowance.AllowanceCode, Nothing,
                                                          Math.Round(AllowanceMonthAccrualVacations, Employee.Currency.CurrencyDecimals, MidpointRounding.AwayFromZero), 0,
                                                          AllowanceEntitlementVacationDays, Commit)
                End If

            Catch ex As Exception
                ' Any failure, including a null setup, is rethrown as a
                ' PayrollCalculationException tagged with the localized method label. The message
                ' comes from the inner exception when there is one, and from the exception itself
                ' otherwise.
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeBonusSalaryAllowance").LexiconValue,
                                                      If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try

        End Sub

#End Region
#End Region

    End Class
End Namespace
