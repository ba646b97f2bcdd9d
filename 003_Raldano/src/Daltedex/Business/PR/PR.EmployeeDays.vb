' Computes the day counts stored on an employee's monthly payroll record. It also builds a
' city-ledger deduction and offers lookups for payroll logs and recurring deductions.
' CalculateEmployeeDays is the entry point: it calls one private helper per figure, and each
' helper branches on the employee type's PaymentDurationCode. For "D" the casual sheet is read,
' for "H" labor-sheet hours are turned into days, and other codes ask GetHR month by month, with
' "D" and "H" getting zero vacation figures. The helpers share the caller's retroactive month list
' and all yield zero when SuspnededEmployee is set. Failures are rethrown as
' PayrollCalculationException.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll
Imports Raldano.Core
Imports System.Data.Entity
Imports System.Transactions
Imports Raldano.Core.XConstants
Imports Raldano.Core.XConstants.Applications
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Views
Imports Raldano.Daltedex.Entities.Extensions.Views.Employees.Profile
Imports Raldano.Daltedex.Entities.Extensions.Constants
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Calculation
Imports Employee = Raldano.Daltedex.Entities.Employee
Imports Raldano.Daltedex.Entities.Extensions.TK

Namespace Daltedex.Business.PR
Partial Public Class PR
    Inherits BusinessManagerBase
    Implements Interfaces.PR.IPR
#Region "PrivateFunctions"


#Region "Calculation"

    ''' <summary>
    ''' The result stays an IQueryable, so this pay-month filter is composed onto the two-argument
    ''' overload's query instead of being applied to loaded rows.
    ''' </summary>
    Private Function GetPayrollLog(ClusterCode As String, PropertyCode As String, PayMonth As String) As IQueryable(Of Entities.PayrollLog)
        Return GetPayrollLog(ClusterCode, PropertyCode).Where(Function(PayrollLog) PayrollLog.PayMonth = PayMonth)
    End Function


    ''' <summary>
    ''' Turns the employee's city-ledger rows for the payroll month into a single deduction on the
    ''' monthly payroll, touching nothing when SuspnededEmployee is set.
    ''' </summary>
    Private Sub CalculateCityLedgersDeduction(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, MonthlyPayroll As Entities.MonthlyPayroll, CityLedgerDeduction As Entities.Deduction, Commit As Boolean)
        Try
            If SuspnededEmployee Then Return
            Dim CityLedgersDeductionAmount As Decimal
            Dim CityLedgers As IQueryable(Of Entities.MonthlyPayrollCityLedger) = GetEmployeeMonthlyPayrollCityLegers(Employee.ClusterCode, Employee.PropertyCode,
                                                                                                                     PayrollMonth.PayMonth, Employee.EmployeeNumber)
            ' Null amounts add nothing and an empty set ends as 0 after GetValueOrDefault; for
            ' example, rows of 120, null and 30 give 150.
            CityLedgersDeductionAmount = CityLedgers.Sum(Function(x) x.CityLedgerAmount).GetValueOrDefault()


            ' A zero total skips both the deduction update and SaveChanges; negative totals still
            ' go through.
            If CityLedgersDeductionAmount = 0 Then Return
            ' The pay month is passed in both month positions, the ledger total as the amount,
            ' zeros for the other numeric arguments and False for the last flag.
            UpdateEmployeeMonthlyPayrollDeduction(Employee, MonthlyPayroll, PayrollMonth.PayMonth, PayrollMonth.PayMonth,
                                                  CityLedgerDeduction.DeductionCode, CityLedgersDeductionAmount, 0,
                                                  0, 0, False)


            ' Reached only after the deduction update returned, so a failing update never reaches
            ' SaveChanges.
            SaveChanges(Commit)
        Catch ex As Exception

            ' The inner exception's message is preferred over the outer one, and the lexicon text
            ' for this method's name becomes the caption.
            Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateCityLedgersDeduction").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))

        End Try
    End Sub


    ''' <summary>
    ''' Order matters: TotalDays is written first because DueDays, SSDays, PaidDays and WorkingDays
    ''' read it back from MonthlyPayroll, and moving it later would make them use the previous
    ''' value. Every helper receives the same retroactive month list, which the first helper may
    ''' extend with the current payroll month.
    ''' </summary>
    Public Sub CalculateEmployeeDays(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, MonthlyPayroll As Entities.MonthlyPayroll, EmployeeHiredInClosedMonth As Boolean, EmployeeHiredInClosedMonthRetroactiveMonths As List(Of Entities.PayrollMonth), EmployeeHasFutureTerminationCalculation As Boolean, FutureTerminationEmployeeExtraDays As Integer, MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean, Commit As Boolean) Implements Interfaces.PR.IPR.CalculateEmployeeDays
        Try

            ' calculate employee days


            MonthlyPayroll.TotalDays = GetEmployeeTotalDays(Employee, PayrollMonth, MonthlyPayroll, EmployeeHiredInClosedMonth, EmployeeHiredInClosedMonthRetroactiveMonths, EmployeeHasFutureTerminationCalculation, FutureTerminationEmployeeExtraDays)
            MonthlyPayroll.PaidVacationDays = GetEmployeePaidVacationDays(Employee, PayrollMonth, EmployeeHiredInClosedMonth, EmployeeHiredInClosedMonthRetroactiveMonths, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)
            ' GetEmployeeUnpaidVacationDays is declared As Object, so its boxed Decimal is
            ' converted to the property's type at run time.
            MonthlyPayroll.UnpaidVacationDays = GetEmployeeUnpaidVacationDays(Employee, PayrollMonth, EmployeeHiredInClosedMonth, EmployeeHiredInClosedMonthRetroactiveMonths, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)
            ' GetEmployeeDueVacationDays has no return type, so it returns Object and this
            ' subtraction is resolved at run time; with 30 total days and 4 due vacation days
            ' DueDays is 26.
            MonthlyPayroll.DueDays = MonthlyPayroll.TotalDays - GetEmployeeDueVacationDays(Employee, PayrollMonth, EmployeeHiredInClosedMonth, EmployeeHiredInClosedMonthRetroactiveMonths, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)
            MonthlyPayroll.APVOFDays = GetEmployeeAccruedPaidVactionsOnOffDay(Employee, PayrollMonth, EmployeeHiredInClosedMonth, EmployeeHiredInClosedMonthRetroactiveMonths, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)
            MonthlyPayroll.UPVOFDays = GetEmployeeUnpaidVactionsOnOffDay(Employee, PayrollMonth, EmployeeHiredInClosedMonth, EmployeeHiredInClosedMonthRetroactiveMonths, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)
            ' Same pattern as DueDays, but it subtracts the days counted in the social-security
            ' vacation mode.
            MonthlyPayroll.SSDays = MonthlyPayroll.TotalDays - GetEmployeeSocialSecurityVacationDays(Employee, PayrollMonth, EmployeeHiredInClosedMonth, EmployeeHiredInClosedMonthRetroactiveMonths, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)
            ' Worked example: TotalDays 30, UnpaidVacationDays 2, PaidVacationDays 3, APVOFDays 1,
            ' UPVOFDays 0 gives PaidDays 30 - 2 + 1 + 0 = 29. Outside mode "4" both on-off figures
            ' are 0, so PaidDays would be 28.
            MonthlyPayroll.PaidDays = MonthlyPayroll.TotalDays - MonthlyPayroll.UnpaidVacationDays + MonthlyPayroll.APVOFDays + MonthlyPayroll.UPVOFDays
            ' With the same numbers WorkingDays is 30 - 2 - 3 + 1 + 0 = 26; paid vacation lowers
            ' working days but not paid days.
            MonthlyPayroll.WorkingDays = MonthlyPayroll.TotalDays - MonthlyPayroll.UnpaidVacationDays - MonthlyPayroll.PaidVacationDays + MonthlyPayroll.APVOFDays + MonthlyPayroll.UPVOFDays
            SaveChanges(Commit)

        Catch ex As Exception

            ' Any exception from a helper, including the zero working hours one, ends up here, and
            ' its message becomes the detail text of the wrapper.
            Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateEmployeeDays").LexiconValue, If(ex.InnerException Is Nothing, ex.Message, ex.InnerException.Message))

        End Try
    End Sub

    ''' <summary>
    ''' Returns the employee's day count for the payroll month according to how the employee type is
    ''' paid; suspended employees get 0.
    ''' </summary>
    Private Function GetEmployeeTotalDays(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, MonthlyPayroll As Entities.MonthlyPayroll, EmployeeHiredInClosedMonth As Boolean, EmployeeHiredInClosedMonthRetroactiveMonths As List(Of Entities.PayrollMonth), EmployeeHasFutureTerminationCalculation As Boolean, FutureTerminationEmployeeExtraDays As Integer) As Decimal
        Dim EmployeeTotalDays As Decimal = 0
        ' calculate employee days

        If SuspnededEmployee Then
            EmployeeTotalDays = 0
        Else
            Select Case Employee.EmployeeType.PaymentDurationCode
                Case "D"
                    ' Without a casual sheet the total stays 0, and missing regular or off counts
                    ' are read as 0; for example, 20 regular and 4 off days give 24.
                    If Not IsNothing(MonthlyPayroll.MonthlyPayrollCasualSheet) Then EmployeeTotalDays = MonthlyPayroll.MonthlyPayrollCasualSheet.RegularDays.GetValueOrDefault() + MonthlyPayroll.MonthlyPayrollCasualSheet.OffDays.GetValueOrDefault()
                Case "H"
                    Dim WorkingHours As Decimal = Employee.TKShift.WorkingHours

                    ' Checked before the labor sheet is looked at, so zero shift hours fail even
                    ' when there is no sheet, and the later division can never divide by zero.
                    If WorkingHours = 0 Then
                        Throw New Exception("Working hours can not be zero")
                    End If
                    ' Hours are converted to days using the shift length and rounded to two
                    ' decimals, away from zero. Example: 160 regular + 8 off + 1 extra = 169
                    ' hours, divided by 8 gives 21.125, which rounds to 21.13.
                    If Not IsNothing(MonthlyPayroll.MonthlyPayrollLaborSheet) Then EmployeeTotalDays = Math.Round((MonthlyPayroll.MonthlyPayrollLaborSheet.RegularHours.GetValueOrDefault() + MonthlyPayroll.MonthlyPayrollLaborSheet.OffHours + MonthlyPayroll.MonthlyPayrollLaborSheet.ExtraHours.GetValueOrDefault()) / WorkingHours, 2, MidpointRounding.AwayFromZero)
                Case Else

                    If EmployeeHiredInClosedMonth Then
                        ' Adds the current month to the caller's list so the loop covers it. The
                        ' change is visible to the caller and to the sibling helpers, and the
                        ' Contains check stops later helpers from adding it again.
                        If Not EmployeeHiredInClosedMonthRetroactiveMonths.Contains(PayrollMonth) Then EmployeeHiredInClosedMonthRetroactiveMonths.Add(PayrollMonth)
                        For Each Month As Entities.PayrollMonth In EmployeeHiredInClosedMonthRetroactiveMonths
                            ' Each month is counted over its own first-to-last date range and the
                            ' results are summed.
                            EmployeeTotalDays += GetHR.GetEmployeeTotalDaysByPayrollMonth(Employee, Month, Month.FirstDate, Month.LastDate, True)
                        Next
                    Else
                        EmployeeTotalDays = GetHR.GetEmployeeTotalDaysByPayrollMonth(Employee, PayrollMonth, PayrollMonth.FirstDate, PayrollMonth.LastDate, True)
                    End If

                    ' Extra days are added only on this branch, so "D" and "H" employees never
                    ' receive them.
                    If EmployeeHasFutureTerminationCalculation Then EmployeeTotalDays = EmployeeTotalDays + FutureTerminationEmployeeExtraDays
            End Select
        End If

        Return EmployeeTotalDays

    End Function

    ''' <summary>
    ''' Counts vacation days in the PaymentMethod2 mode, either over every retroactive month or just
    ''' the payroll month; CalculateEmployeeDays subtracts this only from WorkingDays.
    ''' </summary>
    Private Function GetEmployeePaidVacationDays(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, EmployeeHiredInClosedMonth As Boolean, EmployeeHiredInClosedMonthRetroactiveMonths As List(Of Entities.PayrollMonth), MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean) As Decimal
        Dim EmployeePaidVacationDays As Decimal = 0
        If SuspnededEmployee Then Return EmployeePaidVacationDays
        Select Case Employee.EmployeeType.PaymentDurationCode
            Case "D", "H"

                EmployeePaidVacationDays = 0
            Case Else

                If EmployeeHiredInClosedMonth Then
                    If Not EmployeeHiredInClosedMonthRetroactiveMonths.Contains(PayrollMonth) Then EmployeeHiredInClosedMonthRetroactiveMonths.Add(PayrollMonth)
                    For Each Month As Entities.PayrollMonth In EmployeeHiredInClosedMonthRetroactiveMonths
                        EmployeePaidVacationDays += GetHR.GetEmployeeVacationDaysCountForPayrollCalculation(Employee, Month, PayrollCalculationVacationModes.PaymentMethod2VacationDays, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)
                    Next
                Else
                    EmployeePaidVacationDays += GetHR.GetEmployeeVacationDaysCountForPayrollCalculation(Employee, PayrollMonth, PayrollCalculationVacationModes.PaymentMethod2VacationDays, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)
                End If
        End Select

        Return EmployeePaidVacationDays
    End Function

    ''' <summary>
    ''' Counts days in the PaymentMethod3 mode, which reduce both PaidDays and WorkingDays in
    ''' CalculateEmployeeDays.
    ''' </summary>
    Private Function GetEmployeeUnpaidVacationDays(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, EmployeeHiredInClosedMonth As Boolean, EmployeeHiredInClosedMonthRetroactiveMonths As List(Of Entities.PayrollMonth), MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean) As Object
        Dim EmployeeUnPaidVacationDays As Decimal = 0
        If SuspnededEmployee Then Return EmployeeUnPaidVacationDays
        Select Case Employee.EmployeeType.PaymentDurationCode
            Case "D", "H"

                EmployeeUnPaidVacationDays = 0
            Case Else

                If EmployeeHiredInClosedMonth Then
                    If Not EmployeeHiredInClosedMonthRetroactiveMonths.Contains(PayrollMonth) Then EmployeeHiredInClosedMonthRetroactiveMonths.Add(PayrollMonth)
                    For Each Month As Entities.PayrollMonth In EmployeeHiredInClosedMonthRetroactiveMonths
                        EmployeeUnPaidVacationDays += GetHR.GetEmployeeVacationDaysCountForPayrollCalculation(Employee, Month, PayrollCalculationVacationModes.PaymentMethod3VacationDays, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)
                    Next
                Else
                    EmployeeUnPaidVacationDays += GetHR.GetEmployeeVacationDaysCountForPayrollCalculation(Employee, PayrollMonth, PayrollCalculationVacationModes.PaymentMethod3VacationDays, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)
                End If
        End Select

        Return EmployeeUnPaidVacationDays
    End Function

    ''' <summary>
    ''' Counts days in the PaymentMethod4 mode, which CalculateEmployeeDays subtracts from TotalDays
    ''' to get DueDays.
    ''' </summary>
    Private Function GetEmployeeDueVacationDays(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, EmployeeHiredInClosedMonth As Boolean, EmployeeHiredInClosedMonthRetroactiveMonths As List(Of Entities.PayrollMonth), MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean)
        Dim EmployeeDueVacationDays As Decimal = 0
        If SuspnededEmployee Then Return EmployeeDueVacationDays
        Select Case Employee.EmployeeType.PaymentDurationCode
            Case "D", "H"
                EmployeeDueVacationDays = 0
            Case Else
                If EmployeeHiredInClosedMonth Then
                    If Not EmployeeHiredInClosedMonthRetroactiveMonths.Contains(PayrollMonth) Then EmployeeHiredInClosedMonthRetroactiveMonths.Add(PayrollMonth)
                    For Each Month As Entities.PayrollMonth In EmployeeHiredInClosedMonthRetroactiveMonths
                        EmployeeDueVacationDays += GetHR.GetEmployeeVacationDaysCountForPayrollCalculation(Employee, Month, PayrollCalculationVacationModes.PaymentMethod4VacationDays, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)
                    Next
                Else
                    EmployeeDueVacationDays += GetHR.GetEmployeeVacationDaysCountForPayrollCalculation(Employee, PayrollMonth, PayrollCalculationVacationModes.PaymentMethod4VacationDays, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)
                End If
        End Select

        Return EmployeeDueVacationDays
    End Function

    ''' <summary>
    ''' Counts days in the social-security mode; the result is subtracted from TotalDays to give
    ''' SSDays.
    ''' </summary>
    Private Function GetEmployeeSocialSecurityVacationDays(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, EmployeeHiredInClosedMonth As Boolean, EmployeeHiredInClosedMonthRetroactiveMonths As List(Of Entities.PayrollMonth), MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean)
        Dim EmployeeSocialSecurityVacationDays As Decimal = 0
        If SuspnededEmployee Then Return EmployeeSocialSecurityVacationDays
        Select Case Employee.EmployeeType.PaymentDurationCode
            Case "D", "H"

                EmployeeSocialSecurityVacationDays = 0
            Case Else

                If EmployeeHiredInClosedMonth Then
                    If Not EmployeeHiredInClosedMonthRetroactiveMonths.Contains(PayrollMonth) Then EmployeeHiredInClosedMonthRetroactiveMonths.Add(PayrollMonth)
                    For Each Month As Entities.PayrollMonth In EmployeeHiredInClosedMonthRetroactiveMonths
                        EmployeeSocialSecurityVacationDays += GetHR.GetEmployeeVacationDaysCountForPayrollCalculation(Employee, Month, PayrollCalculationVacationModes.SocialSecurityVacationDays, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)
                    Next
                Else
                    EmployeeSocialSecurityVacationDays += GetHR.GetEmployeeVacationDaysCountForPayrollCalculation(Employee, PayrollMonth, PayrollCalculationVacationModes.SocialSecurityVacationDays, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)
                End If
        End Select
        Return EmployeeSocialSecurityVacationDays
    End Function

    Private Function GetEmployeeAccruedPaidVactionsOnOffDay(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, EmployeeHiredInClosedMonth As Boolean, EmployeeHiredInClosedMonthRetroactiveMonths As List(Of Entities.PayrollMonth), MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean) As Decimal
        Dim APVOFDays As Decimal = 0
        ' Only month-days mode "4" produces on-off vacation days; every other mode returns 0
        ' before the suspension check, so PaidDays and WorkingDays get nothing added.
        If Not MonthDaysModeCode = "4" Then Return APVOFDays
        If SuspnededEmployee Then Return APVOFDays
        Select Case Employee.EmployeeType.PaymentDurationCode
            Case "D", "H"

                APVOFDays = 0
            Case Else
                If EmployeeHiredInClosedMonth Then
                    If Not EmployeeHiredInClosedMonthRetroactiveMonths.Contains(PayrollMonth) Then EmployeeHiredInClosedMonthRetroactiveMonths.Add(PayrollMonth)
                    For Each Month As Entities.PayrollMonth In EmployeeHiredInClosedMonthRetroactiveMonths
                        APVOFDays += GetHR.GetEmployeeVacationDaysCountForPayrollCalculation(Employee, Month, PayrollCalculationVacationModes.AccruedPaidVacationOnOffDays, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)
                    Next
                Else
                    APVOFDays += GetHR.GetEmployeeVacationDaysCountForPayrollCalculation(Employee, PayrollMonth, PayrollCalculationVacationModes.AccruedPaidVacationOnOffDays, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)
                End If
        End Select
        Return APVOFDays
    End Function

    ''' <summary>
    ''' Same gating as the accrued on-off figure; in CalculateEmployeeDays these days are added to
    ''' PaidDays and WorkingDays, not subtracted.
    ''' </summary>
    Private Function GetEmployeeUnpaidVactionsOnOffDay(Employee As Entities.Employee, PayrollMonth As Entities.PayrollMonth, EmployeeHiredInClosedMonth As Boolean, EmployeeHiredInClosedMonthRetroactiveMonths As List(Of Entities.PayrollMonth), MonthDaysModeCode As String, AccruedVacationOnOffDaysPaid As Boolean) As Decimal
        Dim UPVOFDays As Decimal = 0
        If Not MonthDaysModeCode = "4" Then Return UPVOFDays
        If SuspnededEmployee Then Return UPVOFDays
        Select Case Employee.EmployeeType.PaymentDurationCode
            Case "D", "H"

                UPVOFDays = 0
            Case Else
                If EmployeeHiredInClosedMonth Then
                    If Not EmployeeHiredInClosedMonthRetroactiveMonths.Contains(PayrollMonth) Then EmployeeHiredInClosedMonthRetroactiveMonths.Add(PayrollMonth)
                    For Each Month As Entities.PayrollMonth In EmployeeHiredInClosedMonthRetroactiveMonths
                        UPVOFDays += GetHR.GetEmployeeVacationDaysCountForPayrollCalculation(Employee, Month, PayrollCalculationVacationModes.UnPaidVacationOnOffDays, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)
                    Next
                Else
                    UPVOFDays += GetHR.GetEmployeeVacationDaysCountForPayrollCalculation(Employee, PayrollMonth, PayrollCalculationVacationModes.UnPaidVacationOnOffDays, MonthDaysModeCode, AccruedVacationOnOffDaysPaid)
                End If
        End Select
        Return UPVOFDays
    End Function

    ''' <summary>
    ''' Builds one list of recurring deductions for the employee, with profile deductions first and
    ''' property deductions for the current pay month after them; no duplicates are removed.
    ''' </summary>
    Private Function GetEmployeeRecurringDeductionsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, IgnoreDateRange As Boolean, EmployeeUnitID As Integer, EmployeeOccupationCode As String, EmployeeGradeCode As String) As List(Of EmployeeRecurringDeduction)
        Dim FromDate = Today
        ' Both bounds are today's date, so the property lookup gets a single-day range, together
        ' with the caller's IgnoreDateRange flag.
        Dim ToDate = Today
        Dim CurrentPayMonth As String = GetCurrentPayrollMonth(ClusterCode, PropertyCode).PayMonth
        ' The empty list created here is replaced by the profile-deduction result on the next
        ' assignment, and AddRange then appends to that returned list.
        Dim AllEmployeeRecurringDeductions As New Generic.List(Of EmployeeRecurringDeduction)
        'employee profile deduction
        AllEmployeeRecurringDeductions = GetEmployeeProfileDeductions(ClusterCode, PropertyCode, EmployeeNumber)

        'employee property deduction
        AllEmployeeRecurringDeductions.AddRange(GetEmployeePropertyDeductions(ClusterCode, PropertyCode, EmployeeNumber, CurrentPayMonth, IgnoreDateRange, EmployeeUnitID, EmployeeOccupationCode, EmployeeGradeCode, FromDate, ToDate))
        Return AllEmployeeRecurringDeductions
    End Function
#End Region

#End Region


End Class
End Namespace
