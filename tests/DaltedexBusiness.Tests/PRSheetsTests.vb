Imports Raldano.Daltedex.Entities
Imports Xunit
Imports PRService = Raldano.Daltedex.Business.PR.PR

''' <summary>
''' The overtime sheet through the Daltedex PR service: a monthly-paid employee (salary 1000, 30
''' payroll days) on a day shift of 8 overtime-rate hours, and the overtime type N at rate 1.5.
''' </summary>
Public Class PRSheetsTests

    Private ReadOnly ConnStr As String = TestData.NewConnectionString()
    Private Const C As String = TestData.Cluster, P As String = TestData.PropertyCode, E As String = TestData.EmployeeNumber

    Public Sub New()
        TestData.SeedPropertyAndEmployee(ConnStr)
        ' Makes the seeded employee monthly-paid (type M, payment duration M) on the day shift D.
        ' The shift's 8 overtime-rate hours set the hourly base for overtime.
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            Dim Employee = Cxt.Set(Of Employee)().Single()
            Employee.EmployeeTypeCode = "M"
            Employee.DefaultShiftCode = "D"
            Cxt.SaveChanges()
        End Using
        ' Most setup rows carry only their keys. A test depends on the values given here: two
        ' currency decimals, month-days mode 1 and overtime type N at rate 1.5.
        TestData.Add(ConnStr,
            New Currency With {.ClusterCode = C, .CurrencyCode = "USD", .CurrencyDecimals = 2},
            New PaymentDuration With {.ClusterCode = C, .PaymentDurationCode = "M", .PaymentDurationName = "Monthly"},
            New EmployeeType With {.ClusterCode = C, .PropertyCode = P, .EmployeeTypeCode = "M", .PaymentDurationCode = "M"},
            New MainSetup With {.ClusterCode = C, .PropertyCode = P, .MonthDaysModeCode = "1", .PayrollCalculationModeID = 1},
            New HRSetup With {.ClusterCode = C, .PropertyCode = P},
            New PayrollSetup With {.ClusterCode = C, .PropertyCode = P, .MasterCurrencyCode = "USD"},
            New AttendanceSetup With {.ClusterCode = C, .PropertyCode = P},
            New OvertimeSetup With {.ClusterCode = C, .PropertyCode = P},
            New OvertimeType With {.ClusterCode = C, .PropertyCode = P, .OTTypeCode = "N", .OTTypeName = "Normal", .OTRate = 1.5D},
            New TKShift With {.ClusterCode = C, .PropertyCode = P, .ShiftCode = "D", .ShiftName = "Day", .StartTime = #1/1/2000 8:00:00 AM#,
                              .EndTime = #1/1/2000 4:00:00 PM#, .ShiftHours = 8D, .WorkingHours = 8D, .OTRateHours = 8D})
    End Sub

    <Fact>
    Public Sub InsertOvertime_stores_the_hours_with_their_amount_and_days()
        Dim Service As New PRService(ConnStr)
        ' 6.25 is the salary 1000 spread over 30 days and the shift's 8 overtime-rate hours, times
        ' 1.5: 1000 / 30 / 8 = 4.1667, and 4.1667 x 1.5 = 6.25.
        Dim PayRate = Service.GetOvertimePayRate(C, P, "01/2024", #1/10/2024#, E, 1.5D)
        Assert.Equal(6.25D, PayRate)
        ' Stores 6 hours of type N under document D1 at the rate just worked out.
        Service.InsertOvertime(C, P, "01/2024", #1/10/2024#, "D1", E, "N", 1.5D, PayRate, 6D, False, True)
        Dim Stored = TestData.Stored(Of Overtime)(ConnStr).Single()
        ' 37.5 is 6 hours x 6.25, and 0.75 days is 6 hours over the 8-hour shift. OTSalary keeps
        ' the salary of 1000 that the rate came from.
        Assert.Equal(37.5D, Stored.OTAmount)
        Assert.Equal(0.75D, Stored.OTDays)
        Assert.Equal(1000D, Stored.OTSalary)
    End Sub

    <Fact>
    Public Sub InsertOvertime_refuses_a_pay_rate_other_than_the_calculated_one_and_a_second_row_of_the_document()
        Dim Service As New PRService(ConnStr)
        ' A pay rate of 7 instead of the calculated 6.25 must be refused before anything is
        ' stored.
        Assert.Throws(Of Raldano.Daltedex.Entities.Extensions.InvalidValueException)(
            Sub() Service.InsertOvertime(C, P, "01/2024", #1/10/2024#, "D1", E, "N", 1.5D, 7D, 6D, False, True))
        Service.InsertOvertime(C, P, "01/2024", #1/10/2024#, "D1", E, "N", 1.5D, 6.25D, 6D, False, True)
        ' A second row for the same employee, date and document D1 is a duplicate key, even
        ' through a new service instance. The first row's 6 hours stay unchanged.
        Assert.Throws(Of Raldano.Daltedex.Entities.Extensions.DuplicateKeyException)(
            Sub() Call New PRService(ConnStr).InsertOvertime(C, P, "01/2024", #1/10/2024#, "D1", E, "N", 1.5D, 6.25D, 2D, False, True))
        Assert.Equal(6D, TestData.Stored(Of Overtime)(ConnStr).Single().OTHours)
    End Sub

    <Fact>
    Public Sub GetMonthlyCasualSheetViewByEmployeeNumber_shows_the_stored_sheet_with_the_employee_separation()
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            ' Gives the employee unit 1, the same unit as the PayrollUnitID of the payroll row
            ' below.
            Cxt.Set(Of Employee)().Single().UnitID = 1
            Cxt.SaveChanges()
        End Using
        ' A resignation in the same pay month supplies the separation reason. The casual sheet
        ' holds the day counts that the view shows under other names.
        TestData.Add(ConnStr,
            New TerminationReason With {.ClusterCode = C, .PropertyCode = P, .TerminationReasonCode = "RS", .TerminationReasonName = "Resigned"},
            New CareerTermination With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .MovementDate = #1/20/2024#, .PayMonth = "01/2024", .TerminationReasonCode = "RS"},
            New MonthlyPayroll With {.ClusterCode = C, .PropertyCode = P, .PayMonth = "01/2024", .EmployeeNumber = E, .PayrollUnitID = 1},
            New MonthlyPayrollCasualSheet With {.ClusterCode = C, .PropertyCode = P, .PayMonth = "01/2024", .EmployeeNumber = E, .DailyRate = 50D,
                                                .RegularDays = 20D, .OffDays = 4D, .RegularPaidLeavesDays = 2D, .Notes = "Leave in week 3"})
        Dim View = New PRService(ConnStr).GetMonthlyCasualSheetViewByEmployeeNumber(C, P, "01/2024", E)
        ' The view maps RegularDays to WorkDays and OffDays to RestDays.
        Assert.Equal(20D, View.WorkDays)
        Assert.Equal(4D, View.RestDays)
        Assert.Equal(2D, View.RegularPaidLeavesDays)
        Assert.Equal("Leave in week 3", View.Notes)
        Assert.Equal("Resigned", View.SeparationReason)
        ' No Iqama is seeded, and the view is expected to give an empty string rather than
        ' Nothing.
        Assert.Equal(String.Empty, View.IqamaID)
        Assert.Equal("USD", View.CurrencyCode)
    End Sub

    <Fact>
    Public Sub DeleteMonthlyPayrollCasualSheet_removes_the_sheet_and_keeps_the_payroll_row()
        TestData.Add(ConnStr,
            New MonthlyPayroll With {.ClusterCode = C, .PropertyCode = P, .PayMonth = "01/2024", .EmployeeNumber = E},
            New MonthlyPayrollCasualSheet With {.ClusterCode = C, .PropertyCode = P, .PayMonth = "01/2024", .EmployeeNumber = E, .DailyRate = 50D, .RegularDays = 20D})
        Dim Service As New PRService(ConnStr)
        ' Reads the payroll row through the same service instance before the delete runs.
        Service.GetEmployeeMonthlyPayroll(C, P, "01/2024", E)
        Service.DeleteMonthlyPayrollCasualSheet(C, P, "01/2024", E, True)
        ' The sheet is removed, but its MonthlyPayroll row stays.
        Assert.Empty(TestData.Stored(Of MonthlyPayrollCasualSheet)(ConnStr))
        Assert.Single(TestData.Stored(Of MonthlyPayroll)(ConnStr))
    End Sub

    <Fact>
    Public Sub UpdateOvertime_of_accrued_hours_credits_the_new_days_once()
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            ' With both types set to OT, the accrued overtime below is expected to appear as an OT
            ' vacation row with flag T.
            Cxt.Set(Of AttendanceSetup)().Single().OvertimeVacationTypeCode = "OT"
            Cxt.Set(Of AttendanceSetup)().Single().AccruedMultipleVacationTypeCode = "OT"
            Cxt.SaveChanges()
        End Using
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "OT", .VacationTypeName = "Overtime days"})
        Dim Service As New PRService(ConnStr)
        ' Unlike the earlier inserts, this call passes True as its eleventh argument. A flag-T
        ' credit of 6 / 8 = 0.75 days follows.
        Service.InsertOvertime(C, P, "01/2024", #1/10/2024#, "D1", E, "N", 1.5D, 6.25D, 6D, True, True)
        Assert.Equal(0.75D, TestData.Stored(Of EmployeeVacation)(ConnStr).Single(Function(V) V.AdjustmentFlag = "T").VacationDays)
        ' Cutting the hours to 4 replaces the credit rather than adding to it: a single flag-T row
        ' of 4 / 8 = 0.5 days remains.
        Call New PRService(ConnStr).UpdateOvertime(C, P, "01/2024", #1/10/2024#, "D1", E, E, "N", 1.5D, 6.25D, 4D, True, True)
        Assert.Equal(0.5D, TestData.Stored(Of EmployeeVacation)(ConnStr).Single(Function(V) V.AdjustmentFlag = "T").VacationDays)
    End Sub

End Class
