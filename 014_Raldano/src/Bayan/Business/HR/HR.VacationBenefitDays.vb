' Vacation days that affect employee benefits are managed here. One routine removes a payroll
' month's auto-credited vacation rows and then saves. The other totals, for each vacation type
' that affects benefits, the days the employee took in the month plus the days added through leave
' conversion. For types with annual default days, it counts only the part of that total that goes
' beyond what is left of the year's allowance.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.HR

Namespace Bayan.Business.HR
Partial Public Class HR
    Inherits BusinessManagerBase
    Implements IHR

    Private Sub DeleteEmployeeMonthlyAutoCreditByPayrollMonth(Employee As Employee, PayrollMonth As PayrollMonth, Commit As Boolean)

        For Each VacationType As VacationType In GetST.GetVacationTypes(Employee.ClusterCode, Employee.PropertyCode).
            Where(Function(v) v.MonthlyAutoCredit = True)

            Dim EmployeeVacation As EmployeeVacation =
                Employee.EmployeeVacations.Where(Function(ev) ev.PayrollMonth Is PayrollMonth AndAlso ev.VacationTypeCode = VacationType.VacationTypeCode AndAlso ev.Credit = True).FirstOrDefault

            If EmployeeVacation IsNot Nothing Then
                Employee.EmployeeVacations.Remove(EmployeeVacation)
            End If
        Next
        ' Runs once after the loop, even when no row was removed; Commit is passed through
        ' unchanged.
        SaveChanges(Commit)
    End Sub

    Private Function GetEmployeeVacationBenefitDaysCountEnhanced(Employee As Employee, PayrollMonth As PayrollMonth, JanuaryPayMonth As PayrollMonth, MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean) As Decimal

        Dim VacationsCount As Decimal = 0
        Dim AccruedVacationsCount As Decimal
        Dim VacationStartDate As Date
        Dim VacationEndDate As Date

        GetEmployeeMonthVacationPeriod(Employee, PayrollMonth, VacationStartDate, VacationEndDate)

        Dim VacationTypes As IQueryable(Of VacationType) = GetST.GetVacationTypes(Employee.ClusterCode, Employee.PropertyCode).
            Where(Function(VacationType) VacationType.AffectsBenefits = True)

        ' Start and end are both the month's EndDate, so the conversion rows are selected by that
        ' single date.
        Dim LeaveConversionVacations As IQueryable(Of EmployeeVacation) = GetEmployeeLeaveConversionVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PayrollMonth.EndDate, PayrollMonth.EndDate).
            Where(Function(Vacation) Vacation.VacationType.AffectsBenefits = True)

        Dim RegularVacations As IQueryable(Of EmployeeVacation) = GetEmployeeRegularVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, VacationStartDate, VacationEndDate).
            Where(Function(Vacation) Vacation.VacationType.AffectsBenefits = True)

        For Each VacationType As VacationType In VacationTypes

            Dim GenuineVacationsCount As Decimal
            Dim ReimbursementVacationsCount As Decimal

            ' Only non-credit rows count as days taken; the Credit filter runs in memory after
            ' ToList.
            GenuineVacationsCount = RegularVacations.Where(Function(X) X.VacationTypeCode = VacationType.VacationTypeCode).
                ToList.Where(Function(X) X.Credit = False).Sum(Function(X) X.CreditDays)

            ReimbursementVacationsCount = LeaveConversionVacations.Where(Function(X) X.VacationTypeCode = VacationType.VacationTypeCode).
                AsEnumerable.Sum(Function(X) X.AddByReimbursement)

            ' For a type whose DefaultAnnualDays is zero, this full sum is what gets added to the
            ' total.
            AccruedVacationsCount = GenuineVacationsCount + ReimbursementVacationsCount

            If VacationType.DefaultAnnualDays <> 0 Then

                Dim AccruedVacationStartDate As Date
                Dim AccruedVacationEndDate As Date
                Dim LeavesCountWithinAccruedPeriod As Decimal = 0

                ' In a January month the earlier-leave count stays 0, so the remaining allowance
                ' is the full DefaultAnnualDays.
                If PayrollMonth.FirstDate.Month <> 1 Then

                    If JanuaryPayMonth IsNot Nothing Then
                        AccruedVacationStartDate = JanuaryPayMonth.StartDate
                    Else
                        ' With no January month supplied, the year is read from four characters of
                        ' PayMonth starting at index 3, and the period starts on 1 January.
                        AccruedVacationStartDate = New Date(CType(PayrollMonth.PayMonth.Substring(3, 4), Integer), 1, 1)
                    End If

                    AccruedVacationEndDate = DateAdd(DateInterval.Day, -1, PayrollMonth.StartDate)

                    ' Counts non-credit days of this type taken from the start of the year to the
                    ' day before this month, limited to adjustment flags N, L and S.
                    LeavesCountWithinAccruedPeriod = GetEmployeeVacationsWithinPeriod(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, AccruedVacationStartDate, AccruedVacationEndDate).
                       Where(Function(Vacation) Vacation.Credit = False AndAlso Vacation.VacationTypeCode = VacationType.VacationTypeCode AndAlso (Vacation.AdjustmentFlag = "N" OrElse Vacation.AdjustmentFlag = "L" OrElse Vacation.AdjustmentFlag = "S")).
                       ToList.Sum(Function(X) X.CreditDays)

                End If

                If (GenuineVacationsCount + ReimbursementVacationsCount) <> 0 Then

                    AccruedVacationsCount = 0
                    ' The allowance is already used up, so every day of this month counts.
                    If LeavesCountWithinAccruedPeriod >= VacationType.DefaultAnnualDays Then
                        AccruedVacationsCount = GenuineVacationsCount + ReimbursementVacationsCount
                    Else
                        Dim BalanceAccruedDaysCount As Decimal
                        BalanceAccruedDaysCount = VacationType.DefaultAnnualDays - LeavesCountWithinAccruedPeriod
                        ' Example: 21 annual days with 15 already taken leaves 6; taking 8 this
                        ' month counts 2, while taking 4 counts 0.
                        If (GenuineVacationsCount + ReimbursementVacationsCount) > BalanceAccruedDaysCount Then
                            AccruedVacationsCount = GenuineVacationsCount + ReimbursementVacationsCount - BalanceAccruedDaysCount
                        End If
                    End If

                End If

            End If

            ' The per-type amounts are added across all benefit-affecting types to give the
            ' returned total.
            VacationsCount = VacationsCount + AccruedVacationsCount

        Next

        Return VacationsCount
    End Function
End Class
End Namespace
