' Works out an employee's payroll entitlements: service years, recurring property allowances
' merged per employee, and the number of paid allowance days in a payroll month. Allowance days
' flow from GetEmployeeAllowanceDaysByPayrollMonth, which takes the month's total days from HR and
' subtracts vacation days from the seven-argument GetEmployeeVacationDaysAffectingAllowance. That
' overload adds a not-exceeding-entitlement part to an exceeding-entitlement part computed per
' vacation type. Both parts reach the nine-argument overload, which picks off-day handling from
' the month days mode and the accrued-vacations flag. CreateEmployeePorpertyAllowancesView
' accumulates into a list owned by the caller.
Imports System.Data.Entity
Imports Raldano.Core
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views
Imports System.Transactions

Namespace Bayan.Business.PR
    Partial Public Class PR
        Inherits Raldano.Bayan.Base.BusinessManagerBase
        Implements IPR

#Region "Private Methods"

#Region "Employee Entitlement Calculations"

        ''' <summary>
        ''' Counts calendar days from the chosen start date to UpTo and divides by a flat 365, so
        ''' leap days are not adjusted for; the result is negative when UpTo is earlier than the
        ''' start.
        ''' </summary>
        Private Function CalculateEmployeeServiceYears(ByVal pmEmployeeStartDate As Date, _
                                                       ByVal pmEmployeeCorporateStartDate As Date, _
                                                       ByVal UpTo As Date, _
                                                       ByVal pmServiceYearsByCorporateStartDate As Boolean) As Decimal
            Dim ServiceYears As Decimal
            Dim ServiceStartDate As Date

            ' The flag alone decides which start date is measured from; the other date is ignored.
            If pmServiceYearsByCorporateStartDate Then
                ServiceStartDate = pmEmployeeCorporateStartDate
            Else
                ServiceStartDate = pmEmployeeStartDate
            End If

            ' DateDiff returns a whole day count, the division yields a Double, and CDec converts
            ' it; for example 730 days gives 2 and 548 days gives about 1.5014.
            ServiceYears = CDec(DateDiff(DateInterval.Day, ServiceStartDate, UpTo) / 365)

            Return ServiceYears
        End Function

        ''' <summary>
        ''' Adds to or updates the caller's list in place, so that each combination of cluster,
        ''' property, employee and allowance code keeps one entry that accumulates across calls.
        ''' </summary>
        Private Sub CreateEmployeePorpertyAllowancesView(ByRef EmployeeRecurringAllowance As List(Of Extensions.Views.Payroll.Calculation.EmployeeRecurringAllowance), _
                                                         ByVal PropertyAllowance As PropertyAllowance, _
                                                         ByVal EmployeeNumber As String, _
                                                         ByVal IncludedEmployeeDependants As List(Of EmployeeDependant), _
                                                         ByVal AllowanceAmount As Decimal, _
                                                         ByVal AllowanceDays As Decimal, _
                                                         ByVal OriginalAmount As Decimal)

            Dim IncludedDependants As String = Nothing

            ' Find returns the first entry matching all four keys; And rather than AndAlso means
            ' every comparison is evaluated.
            Dim EmployeeExistingRecurringAllownaces As Extensions.Views.Payroll.Calculation.EmployeeRecurringAllowance = EmployeeRecurringAllowance.Find(Function(Item) Item.ClusterCode = PropertyAllowance.ClusterCode And Item.PropertyCode = PropertyAllowance.PropertyCode And Item.EmployeeNumber = EmployeeNumber And Item.AllowanceCode = PropertyAllowance.AllowanceCode)
            If EmployeeExistingRecurringAllownaces Is Nothing Then

                'Saving Included Dependants as Serial No or as Child -1 Given
                IncludedDependants = If(IncludedEmployeeDependants Is Nothing, Nothing, String.Join(",", IncludedEmployeeDependants.OrderBy(Function(Item) Item.UnderCustody).Select(Function(Item) Item.ChildrenGiven).ToList))

                ' A new entry stores the ChildrenGiven values ordered by UnderCustody, with a
                ' count of 0 and no dependant text when no dependants are passed; it is a
                ' schooling allowance only when the property allowance has a SchoolTypeCode.
                EmployeeRecurringAllowance.Add(New Extensions.Views.Payroll.Calculation.EmployeeRecurringAllowance With _
                                                {.ClusterCode = PropertyAllowance.ClusterCode, _
                                                 .PropertyCode = PropertyAllowance.PropertyCode, _
                                                 .EmployeeNumber = EmployeeNumber, _
                                                 .AllowanceCode = PropertyAllowance.AllowanceCode, _
                                                 .AllowanceAmount = AllowanceAmount, _
                                                 .DependantCount = If(IncludedEmployeeDependants Is Nothing, 0, IncludedEmployeeDependants.Count), _
                                                 .Daily = PropertyAllowance.Allowance.Daily, _
                                                 .IncludedDependants = IncludedDependants, _
                                                 .IsSchoolingAllowance = Not String.IsNullOrEmpty(PropertyAllowance.SchoolTypeCode), _
                                                 .StartDate = PropertyAllowance.StartDate, _
                                                 .AllowanceDays = AllowanceDays, _
                                                 .OriginalAmount = OriginalAmount})

            Else
                'update employee recurring allowance amount ,days and dependants
                Dim ExistingIncludedDependants As List(Of String) = New List(Of String)
                ' An empty or missing stored value leaves the list empty, because splitting an
                ' empty string yields one empty token, which Integer.Parse below would reject.
                If Not String.IsNullOrEmpty(EmployeeExistingRecurringAllownaces.IncludedDependants) Then
                    ExistingIncludedDependants = EmployeeExistingRecurringAllownaces.IncludedDependants.Split(","c).ToList
                End If

                ' ChildrenGiven values are turned into strings so that they compare with the
                ' tokens split from the stored text.
                Dim IncludedDependantsTemp As List(Of String) = If(IncludedEmployeeDependants Is Nothing, New List(Of String), IncludedEmployeeDependants.Select(Function(Item) Item.ChildrenGiven.ToString).ToList)

                ' Union drops tokens with identical text before the numeric sort; for example
                ' stored "1,3" merged with new 3 and 2 gives "1,2,3" and a count of 3. Every token
                ' must parse as an integer, or this line throws.
                Dim IncludedDependantsNewSerialNumbers As List(Of String) = ExistingIncludedDependants.Union(IncludedDependantsTemp).OrderBy(Function(Item) Integer.Parse(Item)).ToList
                IncludedDependants = String.Join(",", IncludedDependantsNewSerialNumbers)

                With EmployeeExistingRecurringAllownaces
                    ' Amount, days and original amount are summed across calls, while the
                    ' dependant count is replaced by the size of the merged set, so a dependant
                    ' included in both calls is counted once.
                    .AllowanceAmount = .AllowanceAmount + AllowanceAmount
                    .DependantCount = IncludedDependantsNewSerialNumbers.Count
                    .AllowanceDays = .AllowanceDays + AllowanceDays
                    .OriginalAmount = .OriginalAmount + OriginalAmount
                    .IncludedDependants = IncludedDependants
                End With
            End If

        End Sub

        ''' <summary>
        ''' Returns the days an allowance is paid in the month: employees whose payment duration
        ''' code is "D" get the total days directly, and all others get total days minus the
        ''' vacation days that affect this allowance.
        ''' </summary>
        Private Function GetEmployeeAllowanceDaysByPayrollMonth(ByVal Employee As Employee, _
                                                                ByVal PayrollMonth As PayrollMonth, _
                                                                ByVal MonthDaysModeCode As String, _
                                                                ByVal AccruedVacationsOnOffDaysPaid As Boolean, _
                                                                ByVal Allowance As Allowance, _
                                                                ByVal AllowanceStartDate As Date, _
                                                                ByVal AllowanceEndDate As Date, _
                                                                ByVal ConsiderAllowancePeriodInMonthVacationPeriod As Boolean) As Decimal

            Dim AllowanceDays As Decimal = 0

            'If self service then inherit day from pm allowance
            If Employee.EmployeeType.PaymentDurationCode = "D" Then
                AllowanceDays = GetHR.GetEmployeeTotalDaysByPayrollMonth(Employee, PayrollMonth, AllowanceStartDate, AllowanceEndDate, True)
                Return AllowanceDays
            End If

            ' This is the same HR call the "D" branch returns as is; here it becomes the base from
            ' which vacation days are deducted.
            Dim TotalMonthDays As Decimal = GetHR.GetEmployeeTotalDaysByPayrollMonth(Employee, PayrollMonth, AllowanceStartDate, AllowanceEndDate, True)
            Dim VacationPeriodStartDate As Date
            Dim VacationPeriodEndDate As Date

            ' The vacation period bounds come back through the two date arguments, which are
            ' passed by reference.
            GetHR.GetEmployeeMonthVacationPeriod(Employee, PayrollMonth, VacationPeriodStartDate, VacationPeriodEndDate)

            ' Narrows the vacation window to its overlap with the allowance period; for example a
            ' window from day 1 to day 30 with an allowance from day 10 to day 20 becomes day 10
            ' to day 20.
            If ConsiderAllowancePeriodInMonthVacationPeriod Then
                'if allowance start date after vacation start date set vacation start date as allowance start date
                If AllowanceStartDate > VacationPeriodStartDate Then VacationPeriodStartDate = AllowanceStartDate
                'if allowance end date before vacation end date set vacation end date as allowance end date
                If AllowanceEndDate < VacationPeriodEndDate Then VacationPeriodEndDate = AllowanceEndDate
            End If

            Dim AllowanceVacationsDays As Decimal = GetEmployeeVacationDaysAffectingAllowance( _
                Employee, PayrollMonth, MonthDaysModeCode, AccruedVacationsOnOffDaysPaid, Allowance, VacationPeriodStartDate, VacationPeriodEndDate)

            ' For example, 30 total days and 4 affecting vacation days give 26 allowance days.
            AllowanceDays = TotalMonthDays - AllowanceVacationsDays

            Return AllowanceDays
        End Function

        ''' <summary>
        ''' The total is the sum of two separately computed parts, so a change to either helper
        ''' changes this total directly.
        ''' </summary>
        Private Function GetEmployeeVacationDaysAffectingAllowance( _
            ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, _
            ByVal MonthDaysModeCode As String, ByVal AccruedVacationsOnOffDaysPaid As Boolean, _
            ByVal Allowance As Allowance, _
            ByVal VacationPeriodStartDate As Date, ByVal VacationPeriodEndDate As Date) As Decimal

            Dim AllowanceVacationsDays As Decimal = 0

            'Get Employee  Days affecting allowence not exceeding entitlement 
            AllowanceVacationsDays += GetEmployeeVacationDaysAffectingAllowanceNotExceedingEntitlement( _
                Employee, PayrollMonth, VacationPeriodStartDate, VacationPeriodEndDate, Allowance.AllowanceCode, MonthDaysModeCode, AccruedVacationsOnOffDaysPaid)

            'Get Employee holiday Days affecting allowence after exceeding entitlement 
            AllowanceVacationsDays += GetEmployeeVacationDaysAffectingAllowanceExceedingEntitlement( _
                Employee, PayrollMonth, VacationPeriodStartDate, VacationPeriodEndDate, PayrollMonth.EndDate, Allowance.AllowanceCode, MonthDaysModeCode, AccruedVacationsOnOffDaysPaid)

            Return AllowanceVacationsDays
        End Function

        ''' <summary>
        ''' Passes no vacation type code and False for ExceedingEntitlment to the nine-argument
        ''' overload.
        ''' </summary>
        Private Function GetEmployeeVacationDaysAffectingAllowanceNotExceedingEntitlement( _
            ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, _
            ByVal VacationPeriodStartDate As Date, ByVal VacationPeriodEndDate As Date, _
            ByVal AllowanceCode As String, _
            ByVal MonthDaysModeCode As String, _
            ByVal AccruedVacationsOnOffDaysPaid As Boolean) As Decimal
            Dim AllowanceVacationsDays As Decimal = 0

            AllowanceVacationsDays = GetEmployeeVacationDaysAffectingAllowance( _
                    Employee, PayrollMonth, VacationPeriodStartDate, VacationPeriodEndDate, AllowanceCode, Nothing, MonthDaysModeCode, AccruedVacationsOnOffDaysPaid, False)

            Return AllowanceVacationsDays
        End Function

        ''' <summary>
        ''' Only vacation types flagged AffectedByExceedingEntitlement are examined; the type list
        ''' for the employee's cluster and property is materialized before filtering.
        ''' </summary>
        Private Function GetEmployeeVacationDaysAffectingAllowanceExceedingEntitlement( _
           ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, _
           ByVal VacationPeriodStartDate As Date, ByVal VacationPeriodEndDate As Date, ByVal MonthEndDate As Date, _
           ByVal AllowanceCode As String, _
            ByVal MonthDaysModeCode As String, _
            ByVal AccruedVacationsOnOffDaysPaid As Boolean) As Decimal

            'Get all employee vacation types to check if allowance is affected by holidays exceeding entitlement 
            Dim AllEmployeeVacationTypes As IEnumerable(Of VacationType) = GetST.GetVacationTypes(Employee.ClusterCode, Employee.PropertyCode).ToList.Where(Function(VacationType) VacationType.AffectedByExceedingEntitlement = True)

            Dim AllowanceVacationsDays As Decimal = 0

            For Each VacationType As VacationType In AllEmployeeVacationTypes
                Dim AllowanceVacationsDaysExceedingEntitlement As Decimal = 0
                Dim AllowanceVacationsDaysNotExceedingEntitlement As Decimal = 0

                'Get Employee Holiday Days Affecting Not Exceeding entitlement 
                AllowanceVacationsDaysNotExceedingEntitlement = GetEmployeeVacationDaysAffectingAllowance( _
                     Employee, PayrollMonth, VacationPeriodStartDate, VacationPeriodEndDate, AllowanceCode, VacationType.VacationTypeCode, MonthDaysModeCode, AccruedVacationsOnOffDaysPaid, True)

                'Get Employee Holiday Days Affecting After Exceeding entitlement 
                AllowanceVacationsDaysExceedingEntitlement = GetVacationDaysAffectingAllowanceForOpenBalance( _
                     Employee, PayrollMonth, VacationPeriodStartDate, VacationPeriodEndDate, MonthEndDate, AllowanceCode, VacationType.VacationTypeCode, MonthDaysModeCode, AccruedVacationsOnOffDaysPaid)

                ' Per type: zero affecting days are skipped; if the open-balance part is zero or
                ' less, all affecting days count; if it is smaller, only the difference counts; if
                ' it is equal or larger, nothing is added. For example 5 affecting days with 2
                ' from the open balance add 3, and 5 with 5 add 0.
                If AllowanceVacationsDaysNotExceedingEntitlement = 0 Then
                    Continue For
                ElseIf AllowanceVacationsDaysExceedingEntitlement <= 0 Then
                    AllowanceVacationsDays += AllowanceVacationsDaysNotExceedingEntitlement
                ElseIf AllowanceVacationsDaysExceedingEntitlement < AllowanceVacationsDaysNotExceedingEntitlement Then
                    AllowanceVacationsDays += (AllowanceVacationsDaysNotExceedingEntitlement - AllowanceVacationsDaysExceedingEntitlement)
                End If

            Next
            ' The result is the sum over the filtered types, or 0 when none qualify.
            Return AllowanceVacationsDays
        End Function

        ''' <summary>
        ''' Overloads by argument count: this nine-argument form is the shared end point of both the
        ''' not-exceeding and the exceeding paths.
        ''' </summary>
        Private Function GetEmployeeVacationDaysAffectingAllowance( _
            ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, _
            ByVal VacationPeriodStartDate As Date, ByVal VacationPeriodEndDate As Date, _
            ByVal AllowanceCode As String, ByVal VacationTypeCode As String, _
            ByVal MonthDaysModeCode As String, _
            ByVal AccruedVacationsOnOffDaysPaid As Boolean, _
            ByVal ExceedingEntitlment As Boolean) As Decimal

            ' Off days are excluded only when the month days mode is "4" and accrued vacations on
            ' off days are paid; every other combination keeps off days.
            If MonthDaysModeCode = "4" AndAlso AccruedVacationsOnOffDaysPaid Then
                Return GetEmployeeVacationDaysAffectingAllowanceExcludingOffDays( _
                            Employee, PayrollMonth, VacationPeriodStartDate, VacationPeriodEndDate, AllowanceCode, VacationTypeCode, ExceedingEntitlment)
            Else
                Return GetEmployeeVacationDaysAffectingAllowanceWithoutExcludingOffDays( _
                            Employee, PayrollMonth, VacationPeriodStartDate, VacationPeriodEndDate, AllowanceCode, VacationTypeCode, ExceedingEntitlment)
            End If

        End Function

#End Region 'Employee Entitlement Calculations

#End Region 'Private Methods

    End Class

End Namespace
