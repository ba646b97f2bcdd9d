' Works out how many vacation days a leave request from StartDate to EndDate actually uses for an
' employee. The count starts from the inclusive calendar span and removes scheduled off days, plus
' public holidays when the vacation type counts working days only. When the month-days mode code
' is "4", the request is also checked against the payroll months returned by the ST manager. A
' request that falls inside one payroll month is capped so that paid vacation in that month stays
' within 30 minus the employee's monthly off days. A payroll month shorter than that figure can
' have its shortfall added back. The vacation type and public holidays come from GetST and GetTK,
' while payroll months and off-day schedules come from the managers passed in.
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.TK

Namespace Bayan.Business.HR
    Partial Public Class HR
        Inherits Base.BusinessManagerBase
        Implements Interfaces.HR.IHR

#Region "private functions"
        ''' <summary>
        ''' Returns a Decimal day count that can fall below the working-day count or rise above it.
        ''' AccruedVacationOnOffDaysPaid and AdjustForSalaryOverpayment are read only in mode "4",
        ''' and AdjustForSalaryOverpayment matters only when a shortage is flagged.
        ''' </summary>
        Private Function GetActualVacationDays(ByVal STManager As Interfaces.ST.IST, ByVal TKManager As Interfaces.TK.ITK, ByVal Employee As Entities.Employee, ByVal VacationTypeCode As String, ByVal StartDate As Date, ByVal EndDate As Date, MonthDaysModeCode As String, ByVal AccruedVacationOnOffDaysPaid As Boolean, ByVal AdjustForSalaryOverpayment As Boolean) As Decimal

            Dim FakeStartDate = StartDate

            ' VacationDaysBasedonWorkingDays on this type decides whether public holidays are
            ' deducted along with off days.
            Dim VacationType = GetST.GetVacationType(Employee.ClusterCode, Employee.PropertyCode, VacationTypeCode)

            Dim RequestedDays As Decimal = 0
            '-------------------------------------------------------------------------------------------------

            If MonthDaysModeCode = "4" Then
                ' Both ends of the request are mapped to payroll months. Equal PayMonth values
                ' mean the whole request sits in one payroll month, and only then do the cap and
                ' shortage checks run.
                Dim FirstPayrollMonth = STManager.GetFakePayrollMonth(Employee.ClusterCode, Employee.PropertyCode, FakeStartDate)
                Dim SecondPayrollMonth = STManager.GetFakePayrollMonth(Employee.ClusterCode, Employee.PropertyCode, EndDate)

                Dim OverPayrollMonth As Boolean = False
                Dim OverPayrollShortageEndingDate As Boolean = False
                Dim DaysAfterPayrollEndingDate As Decimal = 0
                Dim OverPayrollShortageEndingDateDays As Decimal = 0

                ' The span is inclusive, so the 1st to the 10th gives 9 + 1 = 10.
                RequestedDays = DateAndTime.DateDiff(DateInterval.Day, FakeStartDate, EndDate) + 1

                ' When off days are not paid, scheduled off days are always deducted, and holidays
                ' only for working-day types.
                If Not AccruedVacationOnOffDaysPaid Then

                    For SD As Integer = 0 To DateAndTime.DateDiff(DateInterval.Day, FakeStartDate, EndDate)
                        Dim CurrentDate As Date = DateAndTime.DateAdd(DateInterval.Day, SD, FakeStartDate)
                        If VacationType.VacationDaysBasedonWorkingDays Then
                            ' Each date is tested once, so a day that is both an off day and a
                            ' holiday is deducted a single time through the combined Or.
                            If TKManager.EmployeeHasScheduledOffDay(Employee, DateAndTime.DateAdd(DateInterval.Day, SD, FakeStartDate)) Or GetTK.PublicHolidayExists(Employee.ClusterCode, Employee.PropertyCode, DateAndTime.DateAdd(DateInterval.Day, SD, FakeStartDate)) Then
                                RequestedDays -= 1
                            End If
                        Else
                            If TKManager.EmployeeHasScheduledOffDay(Employee, DateAndTime.DateAdd(DateInterval.Day, SD, FakeStartDate)) Then
                                RequestedDays -= 1
                            End If
                        End If
                    Next

                    If FirstPayrollMonth.PayMonth = SecondPayrollMonth.PayMonth Then
                        OverPayrollMonth = True

                        DaysAfterPayrollEndingDate = 30 - Employee.OffDaysPerMonth

                        Dim MonthOffDaysCount = TKManager.GetEmployeeScheduledOffDaysCountOnPeriod(Employee, FakeStartDate, EndDate)

                        Dim FirstPayrollTotalRealDays As Integer = DateAndTime.DateDiff(DateInterval.Day, FirstPayrollMonth.StartDate, FirstPayrollMonth.EndDate) + 1

                        ' Compares the payroll month's real length with the off days found inside
                        ' the request and the 30-day paid norm. For example, a 28-day payroll
                        ' month with 4 off days in the range and OffDaysPerMonth 4 gives 28 - 4 -
                        ' 26 = -2, a 2-day shortage. In this branch the cap is enabled whatever
                        ' the sign of the result.
                        Dim remainingDays As Decimal = FirstPayrollTotalRealDays - MonthOffDaysCount - (30 - Employee.OffDaysPerMonth)

                        If remainingDays < 0 Then
                            OverPayrollShortageEndingDate = True
                            OverPayrollShortageEndingDateDays = Math.Abs(remainingDays)
                        End If
                    End If
                Else
                    ' When off days are paid, they stay in the count unless the type is based on
                    ' working days.
                    If VacationType.VacationDaysBasedonWorkingDays Then
                        For SD As Integer = 0 To DateAndTime.DateDiff(DateInterval.Day, FakeStartDate, EndDate)
                            Dim CurrentDate As Date = DateAndTime.DateAdd(DateInterval.Day, SD, FakeStartDate)
                            If TKManager.EmployeeHasScheduledOffDay(Employee, DateAndTime.DateAdd(DateInterval.Day, SD, FakeStartDate)) Or GetTK.PublicHolidayExists(Employee.ClusterCode, Employee.PropertyCode, DateAndTime.DateAdd(DateInterval.Day, SD, FakeStartDate)) Then
                                RequestedDays -= 1
                            End If
                        Next
                    End If

                    If FirstPayrollMonth.PayMonth = SecondPayrollMonth.PayMonth Then
                        DaysAfterPayrollEndingDate = 30 - Employee.OffDaysPerMonth

                        Dim MonthOffDaysCount = TKManager.GetEmployeeScheduledOffDaysCountOnPeriod(Employee, FakeStartDate, EndDate)
                        Dim currentPayrollMonthFinalOffDays = CInt(Employee.OffDaysPerMonth)

                        Dim TotalDaysOfCurrentPayrollMonth As Integer = DateAndTime.DateDiff(DateInterval.Day, FirstPayrollMonth.StartDate, FirstPayrollMonth.EndDate) + 1

                        ' Uses the same formula as the unpaid branch, but here only a positive
                        ' result enables the cap, and a zero result sets neither flag.
                        Dim remainingDays As Decimal = TotalDaysOfCurrentPayrollMonth - MonthOffDaysCount - (30 - currentPayrollMonthFinalOffDays)

                        If remainingDays > 0 Then 'days should be added
                            OverPayrollMonth = True

                            DaysAfterPayrollEndingDate = TotalDaysOfCurrentPayrollMonth - remainingDays
                        ElseIf remainingDays < 0 Then
                            OverPayrollShortageEndingDate = True
                            OverPayrollShortageEndingDateDays = Math.Abs(remainingDays)
                        End If
                    End If
                End If

                ' Days already paid for this payroll month plus the request may not exceed 30
                ' minus the monthly off days.
                If OverPayrollMonth Then
                    Dim PayrollMonthDays As Decimal = 30 - Employee.OffDaysPerMonth

                    Dim actualPaidVacationDays As Decimal = GetEmployeeTotalTakenVacationDaysByPayrollMonth(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, FirstPayrollMonth)

                    If actualPaidVacationDays > 0 Then 'total paid days for the employee for this payroll salary

                        ' The expression -CInt(EV.Credit) = 0 holds only when Credit is False,
                        ' because CInt(True) is -1. It picks non-adjustment debit vacations that
                        ' start on the same date, and their days are then taken off the paid
                        ' total.
                        Dim previousCreditVacaionDays = From EV In GetEmployeeVacations(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber)
                                                        Where EV.AdjustmentFlag = "N" AndAlso EV.StartDate = FakeStartDate And -CInt(EV.Credit) = 0
                        Dim previousPayrollVacationDays As Decimal = 0
                        If previousCreditVacaionDays.Count > 0 Then
                            previousPayrollVacationDays = previousCreditVacaionDays.Sum(Function(x) Math.Abs(x.VacationDays))
                        End If

                        ' The subtraction is skipped when it would push the paid total below zero.
                        If actualPaidVacationDays >= previousPayrollVacationDays Then
                            actualPaidVacationDays = actualPaidVacationDays - previousPayrollVacationDays
                        End If
                    End If

                    '--------------------------------------------
                    If actualPaidVacationDays + RequestedDays > PayrollMonthDays Then
                        ' For example, OffDaysPerMonth 4 gives a 26-day limit. With 20 days
                        ' already paid and 10 requested the total is 4 over, so 6 days are
                        ' returned.
                        Dim overVacationDays = (actualPaidVacationDays + RequestedDays) - PayrollMonthDays
                        RequestedDays = RequestedDays - overVacationDays
                    End If
                End If
                '-------------------------------------------------------------------------------------------------

                If AdjustForSalaryOverpayment AndAlso OverPayrollShortageEndingDate Then
                    ' The shortage is added back only when other debit vacations in the same
                    ' payroll month, together with this request, cover every calendar day of that
                    ' month.
                    Dim employeeVacations = From EV In GetEmployeeVacations(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber) Select EV
                    Dim actualPaidCreditVacationDays As Decimal = 0
                    Dim creditLaterVacationDays = employeeVacations.Where(Function(v) v.AdjustmentFlag = "N" And v.Credit = False And v.StartDate >= FirstPayrollMonth.StartDate And v.StartDate <= FirstPayrollMonth.EndDate And v.StartDate <> FakeStartDate)
                    If Not creditLaterVacationDays.FirstOrDefault() Is Nothing Then
                        ' Each matching vacation adds its inclusive calendar length, with its
                        ' nullable EndDate read through .Value.
                        actualPaidCreditVacationDays = creditLaterVacationDays.Sum(Function(x) Math.Abs(DateAndTime.DateDiff(DateInterval.Day, x.StartDate.Date, x.EndDate.Value) + 1))
                    End If

                    ' For example, a 28-day payroll month with 18 days from other vacations and a
                    ' 10-day request totals 28, so the 2 shortage days from the earlier example
                    ' are added.
                    If actualPaidCreditVacationDays + (DateAndTime.DateDiff(DateInterval.Day, FakeStartDate, EndDate) + 1) = DateAndTime.DateDiff(DateInterval.Day, FirstPayrollMonth.StartDate, FirstPayrollMonth.EndDate) + 1 Then
                        RequestedDays += OverPayrollShortageEndingDateDays
                    End If
                End If
            Else
                ' Outside mode "4" the off-days-paid flag is ignored, and only working-day types
                ' lose off days and holidays. If EndDate is the day before StartDate, the span is
                ' 0 and the loop does not run.
                RequestedDays = DateAndTime.DateDiff(DateInterval.Day, FakeStartDate, EndDate) + 1
                If VacationType.VacationDaysBasedonWorkingDays Then
                    For SD As Integer = 0 To DateAndTime.DateDiff(DateInterval.Day, FakeStartDate, EndDate)
                        Dim CurrentDate As Date = DateAndTime.DateAdd(DateInterval.Day, SD, FakeStartDate)
                        If TKManager.EmployeeHasScheduledOffDay(Employee, DateAndTime.DateAdd(DateInterval.Day, SD, FakeStartDate)) Or GetTK.PublicHolidayExists(Employee.ClusterCode, Employee.PropertyCode, DateAndTime.DateAdd(DateInterval.Day, SD, FakeStartDate)) Then
                            RequestedDays -= 1
                        End If
                    Next
                End If
            End If
            '-------------------------------------------------------------------------------------------------

            Return RequestedDays
        End Function

#End Region

    End Class
End Namespace
