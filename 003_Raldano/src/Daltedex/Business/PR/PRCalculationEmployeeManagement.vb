' Handles two payroll-calculation jobs for a cluster and property. The first turns subtractive
' hours found by a discrepancy rule into a vacation debit, a salary deduction, or vacation first
' with any shortfall sent to salary. The second lists terminated employees for calculation, either
' all of them visible to a user or only those in an admin unit and the units under it. Deduction
' helpers that are called from the combined vacation-then-salary path are passed Commit False. A
' single SaveChanges(Commit) at the end then decides whether the vacation and salary changes are
' committed.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.AnonymousTypes
Imports Raldano.Daltedex.Entities.Extensions.Reports
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll
Imports Raldano.Daltedex.Entities.Framework.Reports
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Interfaces.PR
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Core.Framework.Exceptions
Imports Raldano.Daltedex.Util
Imports CalculationViews = Raldano.Daltedex.Entities.Extensions.Views.Payroll.Calculation

Namespace Daltedex.Business.PR
    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

#Region "Private"

#Region "MonthlyLatenciesProcess"

        ''' <summary>
        ''' SingleOrDefault returns Nothing when no row matches this pay month and employee, and
        ''' throws if more than one row matches.
        ''' </summary>
        Private Function GetEmployeeMonthlyLatency(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As Entities.MonthlyLatency
            Return (From Latency In GetMonthlyLatencies(ClusterCode, PropertyCode)
                          Where Latency.PayMonth = PayMonth AndAlso Latency.EmployeeNumber = EmployeeNumber).SingleOrDefault
        End Function

        Private Function GetMonthlyLatencies(ClusterCode As String, PropertyCode As String) As IQueryable(Of MonthlyLatency)
            ' Returns a query that has not run yet, so callers can add more filters and run it
            ' once.
            Return (New MonthlyLatencyPrst(DataContext).GetAll).Where(Function(X As MonthlyLatency) X.ClusterCode = ClusterCode AndAlso X.PropertyCode = PropertyCode)
        End Function

#End Region

#Region "DiscrepencyRules"
        Private Function GetDiscrepencyRules(ClusterCode As String, PropertyCode As String) As IQueryable(Of DiscrepancyRule)
            Return (New DiscrepancyRulePrst(DataContext).GetAll).Where(Function(X As DiscrepancyRule) X.ClusterCode = ClusterCode AndAlso X.PropertyCode = PropertyCode)
        End Function

        Private Function GetDiscrepencyRule(ClusterCode As String, PropertyCode As String, DiscrepencyTypeID As Integer) As DiscrepancyRule
            ' There should be at most one rule per discrepancy type in a cluster and property,
            ' because SingleOrDefault throws on duplicates and returns Nothing when there is none.
            Return (From Rule In GetDiscrepencyRules(ClusterCode, PropertyCode)
                    Where Rule.DiscrepancyTypeID = DiscrepencyTypeID).SingleOrDefault
        End Function

        ''' <summary>
        ''' Picks a branch from which of the rule's two codes are set. If neither code is set,
        ''' nothing is deducted and nothing is saved.
        ''' </summary>
        Private Sub HandleSubtractiveHoursByRule(ByRef Employee As Entities.Employee, EmployeeMonthlyPayroll As Entities.MonthlyPayroll, ByRef PayrollMonth As Entities.PayrollMonth,
                                               ByRef DiscrepancyRule As DiscrepancyRule, ValueToDeduct As Decimal, ScheduledHours As Decimal, Commit As Boolean)

            ' Hours become days by dividing by the scheduled hours. For example, 6 hours against
            ' an 8-hour schedule gives 0.75 days. Decimal division throws if ScheduledHours is
            ' zero.
            If DiscrepancyRule.VacationTypeCode IsNot Nothing And DiscrepancyRule.DeductionCode Is Nothing Then
                '' Deduct from Vacation
                Dim _VacationDays As Decimal = Math.Round(ValueToDeduct / ScheduledHours, 2, MidpointRounding.AwayFromZero)
                DeductSubtractiveHoursFromVacation(Employee, DiscrepancyRule.VacationTypeCode, _VacationDays, PayrollMonth, Commit)
            ElseIf DiscrepancyRule.VacationTypeCode Is Nothing And DiscrepancyRule.DeductionCode IsNot Nothing Then
                '' Deduct from Salary
                Dim _DeductionAmount As Decimal = Math.Round(((ValueToDeduct / ScheduledHours) * EmployeeMonthlyPayroll.BasicSalary.GetValueOrDefault) / EmployeeMonthlyPayroll.MonthPayrollDays.GetValueOrDefault,
                                                            Employee.Currency.CurrencyDecimals, MidpointRounding.AwayFromZero)

                ' The salary deduction takes the same share of a day's basic pay. For example, 6/8
                ' of 3000/30 gives 75.00, rounded to the currency's decimals. The day count is
                ' kept beside the amount, rounded to 2 places.
                Dim _DeductionDays As Decimal = Math.Round(ValueToDeduct / ScheduledHours, 2, MidpointRounding.AwayFromZero)

                DeductSubtractiveHoursFromSalary(Employee, EmployeeMonthlyPayroll, PayrollMonth, DiscrepancyRule.DeductionCode, _DeductionAmount, _DeductionDays, Commit)
            ElseIf DiscrepancyRule.VacationTypeCode IsNot Nothing And DiscrepancyRule.DeductionCode IsNot Nothing Then
                '' Deduct From Vacation Then from Salary if vacation isn't enough
                HandleDeductFromVacationThenSalary(Employee, EmployeeMonthlyPayroll, PayrollMonth, DiscrepancyRule, ValueToDeduct, ScheduledHours, Commit)
            End If
        End Sub

        Private Sub DeductSubtractiveHoursFromSalary(Employee As Entities.Employee, EmployeeMonthlyPayroll As Entities.MonthlyPayroll, PayrollMonth As Entities.PayrollMonth,
                                                      DeductionCode As String, DeductionAmount As Decimal, DeductionDays As Decimal, Commit As Boolean)

            ' A zero or negative amount records nothing. This happens, for example, when the basic
            ' salary is missing and so read as 0.
            If DeductionAmount > 0 Then
                UpdateEmployeeMonthlyPayrollDeduction(Employee, EmployeeMonthlyPayroll, PayrollMonth.PayMonth, PayrollMonth.PayMonth, DeductionCode,
                                                  DeductionAmount, 0D, 0D, DeductionDays, Commit)
            End If
        End Sub

        ''' <summary>
        ''' Splits the deduction in days between the vacation balance, which may include the allowed
        ''' overdraft, and salary.
        ''' </summary>
        Private Sub HandleDeductFromVacationThenSalary(Employee As Entities.Employee, EmployeeMonthlyPayroll As Entities.MonthlyPayroll,
                                                    PayrollMonth As Entities.PayrollMonth, DiscrepancyRule As DiscrepancyRule, ValueToDeduct As Decimal, ScheduledHours As Decimal, Commit As Boolean)

            Dim DeductionDays As Decimal
            ' When the employee has no balance row for this type, the balance counts as 0 and only
            ' the overdraft is available.
            Dim VacationBalance As Entities.EmployeeVacationBalance = Employee.EmployeeVacationBalances.Where(Function(V) V.VacationTypeCode = DiscrepancyRule.VacationTypeCode).FirstOrDefault
            Dim VacationType As Entities.VacationType = DiscrepancyRule.VacationType

            Dim BalanceUpperLimit As Decimal = VacationType.MaximumOverdraft.GetValueOrDefault
            ' Available days are the current balance plus the maximum overdraft. For example, a
            ' balance of 1 plus an overdraft of 0.5 gives 1.5 days.
            Dim CurrentBalance As Decimal = If(VacationBalance IsNot Nothing, VacationBalance.CurrentBalance, 0D) + BalanceUpperLimit
            Dim ValueToDeductInDays As Decimal
            ' When nothing is available, every day goes to salary, and those days are not rounded.
            If CurrentBalance <= 0 Then
                ValueToDeductInDays = 0
                DeductionDays = ValueToDeduct / ScheduledHours
            Else
                ' Continuing the example, 16 hours over an 8-hour schedule is 2 days, which leaves
                ' 1.5 − 2 = −0.5.
                Dim RemaingBalance As Decimal = CurrentBalance - (ValueToDeduct / ScheduledHours)
                If RemaingBalance >= 0 Then
                    ValueToDeductInDays = Math.Round(ValueToDeduct / ScheduledHours, 2, MidpointRounding.AwayFromZero)
                    DeductionDays = 0
                Else
                    ' On a shortfall, vacation takes all 1.5 available days and salary takes the
                    ' remaining 0.5 days.
                    ValueToDeductInDays = CurrentBalance
                    DeductionDays = Math.Abs(RemaingBalance)
                End If
            End If

            If ValueToDeductInDays > 0 Then
                ' False is passed so that nothing is committed before the salary part is also
                ' recorded.
                DeductSubtractiveHoursFromVacation(Employee, DiscrepancyRule.VacationTypeCode, ValueToDeductInDays, PayrollMonth, False)
                If VacationBalance IsNot Nothing Then
                    ' The in-memory balance is reduced here so that later rule handling for this
                    ' employee in the same context sees what is left.
                    VacationBalance.CurrentBalance -= ValueToDeductInDays
                End If
            End If

            If DeductionDays > 0 Then
                ' Here days are divided by the payroll days before multiplying by basic salary.
                ' For example, 0.5/30 × 3000 gives 50.00.
                Dim DeductionAmount As Decimal = Math.Round(((DeductionDays / EmployeeMonthlyPayroll.MonthPayrollDays.GetValueOrDefault) * EmployeeMonthlyPayroll.BasicSalary.GetValueOrDefault),
                                                            Employee.Currency.CurrencyDecimals, MidpointRounding.AwayFromZero)

                DeductSubtractiveHoursFromSalary(Employee, EmployeeMonthlyPayroll, PayrollMonth, DiscrepancyRule.DeductionCode, DeductionAmount, DeductionDays, False)
            End If

            ' Commits the vacation and salary changes together, or commits neither, depending on
            ' Commit.
            SaveChanges(Commit)
        End Sub
        ''' <summary>
        ''' Reduces an existing vacation entry of this type, or adds a debit entry, so that the
        ''' deduction appears as negative vacation days.
        ''' </summary>
        Private Sub DeductSubtractiveHoursFromVacation(Employee As Entities.Employee, VacationTypeCode As String, SubtractiveDays As Decimal, PayrollMonth As Entities.PayrollMonth, Commit As Boolean)
            If SubtractiveDays > 0 Then
                '' Subtractive Hours discrepency reduce the employee vacation days
                Dim EmployeeVacation As EmployeeVacation = Employee.EmployeeVacations.Where(Function(V) V.VacationTypeCode = VacationTypeCode).FirstOrDefault

                ' Only the first matching entry is adjusted. For example, 10 days there become
                ' 9.25 after a 0.75-day deduction.
                If EmployeeVacation IsNot Nothing Then
                    EmployeeVacation.VacationDays -= SubtractiveDays
                Else
                    ' The new entry is a system-added debit (Credit False, negative days) that
                    ' starts on the payroll month's end date. Its description comes from the
                    ' "SubtarctiveHours" lexicon entry.
                    EmployeeVacation = New EmployeeVacation With {
                            .ClusterCode = Employee.ClusterCode,
                            .PropertyCode = Employee.PropertyCode,
                            .EmployeeNumber = Employee.EmployeeNumber,
                            .VacationTypeCode = VacationTypeCode,
                            .AdjustmentFlag = "U",
                            .StartDate = PayrollMonth.EndDate,
                            .EndDate = Nothing,
                            .VacationDays = -1 * SubtractiveDays,
                            .Credit = False,
                            .AddedBySystem = True,
                           .AddedByTK = False,
                           .PayMonth = PayrollMonth.PayMonth,
                           .VacationDescription = New AnonymousTypes.SystemLexicon("SubtarctiveHours").LexiconValue
                        }

                    Employee.EmployeeVacations.Add(EmployeeVacation)
                End If
            End If

            ' This runs even when SubtractiveDays is not positive and nothing was changed.
            SaveChanges(Commit)
        End Sub
#End Region

#End Region

#Region "CalculationEmployees"
        Public Function GetTerminatedCalculationEmployeesView(ClusterCode As String, PropertyCode As String, PayMonth As String, UserID As Integer) As List(Of CalculationViews.Employee.MainDetails) Implements IPR.GetTerminatedCalculationEmployeesView
            Dim PayrollMonth As PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            ' Gathers the terminated employees first, then builds the view rows from them for this
            ' pay month.
            Dim Employees = GetTerminatedCalculationEmployees(ClusterCode, PropertyCode, PayMonth, UserID)

            Dim ViewEmployees As List(Of CalculationViews.Employee.MainDetails) = CreateTerminatedCalculationEmployeesView(Employees, ClusterCode, PropertyCode, PayMonth)
            Return ViewEmployees
        End Function
        Public Function GetTerminatedCalculationEmployeesViewByAdminUnit(ClusterCode As String, PropertyCode As String, PayMonth As String, UserID As Integer, UnitID As Integer) As List(Of CalculationViews.Employee.MainDetails) Implements IPR.GetTerminatedCalculationEmployeesViewByAdminUnit
            Dim PayrollMonth As PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            ' The unit's child units are gathered and the unit itself is added, so employees
            ' directly in the selected unit are included as well.
            Dim AdminUnit As AdminUnit = GetST.GetAdminUnit(ClusterCode, PropertyCode, UnitID)
            Dim UnitIDs As List(Of Integer) = (From U In GetST.GetChildAdminUnits(AdminUnit) Select AdminUnitID = U.UnitID).ToList
            UnitIDs.Add(UnitID)
            ' The unit filter is added to the query before the view is built, so only employees in
            ' those units are turned into view rows.
            Dim Employees As IQueryable(Of Entities.Employee) = (GetTerminatedCalculationEmployees(ClusterCode, PropertyCode, PayMonth, UserID)).Where(Function(E) UnitIDs.Contains(E.UnitID))
            Dim ViewEmployees As List(Of CalculationViews.Employee.MainDetails) = CreateTerminatedCalculationEmployeesView(Employees, ClusterCode, PropertyCode, PayMonth)
            Return ViewEmployees
        End Function
        Private Function GetTerminatedCalculationEmployees(ClusterCode As String, PropertyCode As String, PayMonth As String, UserID As Integer) As IQueryable(Of Entities.Employee)
            Dim PayrollMonth As PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            ' The employees come from those visible to the user. They keep only state "T" with a
            ' termination date on or before the payroll month's last date, so terminations from
            ' earlier months also pass.
            Dim Employees = GetHR.GetEmployeesByUserID(ClusterCode, PropertyCode, UserID, False).Where(Function(E As Entities.Employee) (E.EmployeeStateCode = "T" AndAlso E.TerminationDate.HasValue AndAlso E.TerminationDate <= PayrollMonth.LastDate))
            Return Employees
        End Function

#End Region

#Region "Terminated Employees Payroll Calculation"

#End Region

    End Class
End Namespace
