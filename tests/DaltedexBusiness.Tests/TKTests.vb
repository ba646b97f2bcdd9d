Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Xunit
Imports TKService = Raldano.Daltedex.Business.TK.TK

''' <summary>
''' The timekeeping jobs through the Daltedex TK service: attendance records and the daily sheet
''' they recalculate, leave deductions and monthly latencies.
''' </summary>
Public Class TKTests

    ''' <summary>
    ''' Read once per instance. xUnit creates an instance per test, so each test seeds through the
    ''' constructor with the string it gets here.
    ''' </summary>
    Private ReadOnly ConnStr As String = TestData.NewConnectionString()
    ''' <summary>
    ''' The same shared keys as the monitoring tests.
    ''' </summary>
    Private Const C As String = TestData.Cluster, P As String = TestData.PropertyCode, E As String = TestData.EmployeeNumber

    ''' <summary>A day shift 08:00-16:00 of 8 working hours, the employee's default, and his sheet of 10/01/2024.</summary>
    Public Sub New()
        ' Must run first, because the Single() calls below need the seed to have stored exactly
        ' one employee.
        TestData.SeedPropertyAndEmployee(ConnStr)
        TestData.Add(ConnStr,
                     New TKShift With {.ClusterCode = C, .PropertyCode = P, .ShiftCode = "D", .ShiftName = "Day",
                                       .StartTime = #1/1/2000 8:00:00 AM#, .EndTime = #1/1/2000 4:00:00 PM#, .ShiftHours = 8D, .WorkingHours = 8D})
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            ' D becomes the employee's default shift. The sheet added next also names D.
            Cxt.Set(Of Employee)().Single().DefaultShiftCode = "D"
            ' Approved and Posted start as False. The refusal test sets Approved later to block an
            ' insert.
            Cxt.Set(Of TKDailySheet)().Add(New TKDailySheet With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .TKDate = #1/10/2024#,
                                                                  .ShiftCode = "D", .Approved = False, .Posted = False})
            Cxt.SaveChanges()
        End Using
    End Sub

    ''' <summary>
    ''' Builds an A record for E. Closed follows EndDate, so a record with no end is also left open.
    ''' </summary>
    Private Function Record(StartDate As Date, EndDate As Date?) As TKRecord
        Return New TKRecord With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .TransTypeCode = "A",
                                  .StartDate = StartDate, .EndDate = EndDate, .Closed = EndDate.HasValue}
    End Function

    <Fact>
    Public Sub InsertTKAttendanceRecord_stores_the_record_and_recalculates_the_daily_sheet()
        ' 08:30 to 16:00 against the 08:00 to 16:00 shift.
        Call New TKService(ConnStr).InsertTKAttendanceRecord(Record(#1/10/2024 8:30:00 AM#, #1/10/2024 4:00:00 PM#))
        Assert.Single(TestData.Stored(Of TKRecord)(ConnStr))
        ' A new service instance reads the sheet back, so the values come from what the insert
        ' stored.
        Dim Sheet = New TKService(ConnStr).GetTKDailySheet(C, P, E, #1/10/2024#)
        Assert.Equal(8D, Sheet.ScheduledHours)
        ' From 08:30 to 16:00 is 7.5 hours. Late hours are 08:30 - 08:00 = 0.5.
        Assert.Equal(7.5D, Sheet.TKHours)
        Assert.Equal(0.5D, Sheet.LateArrivalHours)
        Assert.Equal(#1/10/2024 8:30:00 AM#, Sheet.ArrivalTime.Value)
    End Sub

    <Fact>
    Public Sub InsertTKAttendanceRecord_refuses_a_future_record_and_a_record_on_an_approved_sheet()
        Dim Service As New TKService(ConnStr)
        ' Now plus two days is in the future on whatever day the test runs. This check happens
        ' while the sheet is still unapproved.
        Assert.Throws(Of TKService.InvalidFutureDate)(Sub() Service.InsertTKAttendanceRecord(Record(Now.AddDays(2), Nothing)))
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            ' Approving the 10/01/2024 sheet makes the first test's valid record fail.
            Cxt.Set(Of TKDailySheet)().Single().Approved = True
            Cxt.SaveChanges()
        End Using
        Assert.Throws(Of TKService.InsertingTKRecordIsApprovedInDailySheetException)(
            Sub() Call New TKService(ConnStr).InsertTKAttendanceRecord(Record(#1/10/2024 8:30:00 AM#, #1/10/2024 4:00:00 PM#)))
        ' Neither refused insert left a record behind.
        Assert.Empty(TestData.Stored(Of TKRecord)(ConnStr))
    End Sub

    <Fact>
    Public Sub UpdateLeaveDeduction_changes_the_deduction_GetLeaveDeduction_reads()
        ' The AL vacation type is stored before the deduction that refers to it.
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "AL"})
        Dim Service As New TKService(ConnStr)
        ' PayMonth is MM/yyyy text. 4 of the 6 total hours are deducted.
        Service.InsertLeaveDeduction(New MonthlyLeaf With {.ClusterCode = C, .PropertyCode = P, .PayMonth = "01/2024", .EmployeeNumber = E,
                                                           .VacationTypeCode = "AL", .TotalHours = 6D, .DeductedHours = 4D, .DeductedDays = 0.5D})
        Dim Deduction = Service.GetLeaveDeduction(C, P, "01/2024", E, "AL")
        ' Changed on the object that was read, then written back through UpdateLeaveDeduction.
        Deduction.DeductedHours = 6D
        Service.UpdateLeaveDeduction(Deduction)
        ' Read through a new service instance, so the 6 must come from storage.
        Assert.Equal(6D, New TKService(ConnStr).GetLeaveDeduction(C, P, "01/2024", E, "AL").DeductedHours)
    End Sub

    <Fact>
    Public Sub GetMonthlyLatencies_lists_only_the_leaf_units_the_user_may_reach()
        ' Unit 1 is a root with leaf children 2 and 3. User 9 is linked to leaf 2 only, and
        ' employee 000002 sits in leaf 3.
        TestData.Add(ConnStr, New AdminUnit With {.ClusterCode = C, .PropertyCode = P, .UnitID = 1, .UnitName = "All"},
                     New AdminUnit With {.ClusterCode = C, .PropertyCode = P, .UnitID = 2, .UnitName = "Front", .ParentUnitID = 1},
                     New AdminUnit With {.ClusterCode = C, .PropertyCode = P, .UnitID = 3, .UnitName = "Back", .ParentUnitID = 1},
                     New UserUnit With {.ClusterCode = C, .PropertyCode = P, .UserID = 9, .UnitID = 2},
                     New Employee With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = "000002", .EmployeeStateCode = "C", .GenderCode = "M", .UnitID = 3})
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            ' Moves E into unit 2, so each leaf holds one employee.
            Cxt.Set(Of Employee)().Single(Function(X) X.EmployeeNumber = E).UnitID = 2
            Cxt.SaveChanges()
        End Using
        ' Both employees have a 01/2024 latency, so only the unit scope decides who is listed.
        TestData.Add(ConnStr, New MonthlyLatency With {.ClusterCode = C, .PropertyCode = P, .PayMonth = "01/2024", .EmployeeNumber = E, .LateArrivalHours = 1.5D},
                     New MonthlyLatency With {.ClusterCode = C, .PropertyCode = P, .PayMonth = "01/2024", .EmployeeNumber = "000002", .LateArrivalHours = 2D})
        ' Unit 1 is passed with user 9. Only E comes back, even though 000002's leaf 3 is also
        ' under unit 1.
        Dim Latencies = New TKService(ConnStr).GetMonthlyLatencies(C, P, "01/2024", 1, Nothing, Nothing, Nothing, 9).ToList()
        Assert.Equal(E, Latencies.Single().EmployeeNumber)
    End Sub

    <Fact>
    Public Sub InsertTKAttendanceRecord_files_an_after_midnight_record_of_a_night_shift_under_the_previous_day()
        ' A night shift from 22:00 to 06:00 the next day, and a sheet on the 9th that uses it.
        TestData.Add(ConnStr, New TKShift With {.ClusterCode = C, .PropertyCode = P, .ShiftCode = "N", .ShiftName = "Night",
                                                .StartTime = #1/1/2000 10:00:00 PM#, .EndTime = #1/2/2000 6:00:00 AM#, .ShiftHours = 8D, .WorkingHours = 8D},
                     New TKDailySheet With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .TKDate = #1/9/2024#, .ShiftCode = "N", .Approved = False, .Posted = False})
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            ' For this test only, the default shift is switched to N.
            Cxt.Set(Of Employee)().Single().DefaultShiftCode = "N"
            Cxt.SaveChanges()
        End Using
        ' 03:00 to 06:00 on the 10th, after midnight of a night that began at 22:00 on the 9th.
        Call New TKService(ConnStr).InsertTKAttendanceRecord(Record(#1/10/2024 3:00:00 AM#, #1/10/2024 6:00:00 AM#))
        Dim Service As New TKService(ConnStr)
        ' All 3 hours land on the 9th's sheet.
        Assert.Equal(3D, Service.GetTKDailySheet(C, P, E, #1/9/2024#).TKHours)
        ' TKHours may be Nothing when nothing was filed. GetValueOrDefault treats that as 0.
        Assert.Equal(0D, Service.GetTKDailySheet(C, P, E, #1/10/2024#).TKHours.GetValueOrDefault)
    End Sub

    ''' <summary>Saved checklist items 1, 2 and 3 of a session, and the user's choice 2, 3 and 4.</summary>
    <Fact>
    Public Sub SaveEmploymentCheckListSelection_keeps_exactly_the_chosen_items()
        TestData.Add(ConnStr, New EmploymentCheckListArray With {.ClusterCode = C, .PropertyCode = P, .SessionID = "S1", .CLCode = 1},
                     New EmploymentCheckListArray With {.ClusterCode = C, .PropertyCode = P, .SessionID = "S1", .CLCode = 2},
                     New EmploymentCheckListArray With {.ClusterCode = C, .PropertyCode = P, .SessionID = "S1", .CLCode = 3})
        ' The codes are passed as strings but stored as integers. Item 1 is dropped, items 2 and 3
        ' are kept, and item 4 is added.
        Call New TKService(ConnStr).SaveEmploymentCheckListSelection(C, P, "S1", New List(Of String) From {"2", "3", "4"})
        Assert.Equal({2, 3, 4}, TestData.Stored(Of EmploymentCheckListArray)(ConnStr).Select(Function(X) X.CLCode).OrderBy(Function(X) X))
    End Sub

    ''' <summary>
    ''' Without a state the combo lists the current and the terminated employees of the user's units:
    ''' 000001 current, 000002 terminated, 000003 terminated and archived, all of a type user 9 may see.
    ''' </summary>
    <Fact>
    Public Sub GetEmployeesForComboBox_without_a_state_lists_current_and_terminated_employees()
        ' User 9 gets separate link rows for the unit, the property and employee type FT.
        TestData.Add(ConnStr, New AdminUnit With {.ClusterCode = C, .PropertyCode = P, .UnitID = 1, .UnitName = "All"},
                     New UserUnit With {.ClusterCode = C, .PropertyCode = P, .UserID = 9, .UnitID = 1},
                     New User With {.ClusterCode = C, .UserID = 9, .UserName = "Clerk", .DefaultPropertyCode = P},
                     New UserProperty With {.ClusterCode = C, .PropertyCode = P, .UserID = 9},
                     New UserEmployeeType With {.ClusterCode = C, .PropertyCode = P, .UserID = 9, .EmployeeTypeCode = "FT"},
                     New Employee With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = "000002", .EmployeeStateCode = "T", .GenderCode = "M", .UnitID = 1, .EmployeeTypeCode = "FT"},
                     New Employee With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = "000003", .EmployeeStateCode = "T", .GenderCode = "M", .UnitID = 1, .EmployeeTypeCode = "FT", .Archived = True})
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            ' The seeded employee is put into unit 1 with type FT, so all three employees share
            ' the same scope.
            With Cxt.Set(Of Employee)().Single(Function(X) X.EmployeeNumber = E)
                .UnitID = 1
                .EmployeeTypeCode = "FT"
            End With
            Cxt.SaveChanges()
        End Using
        Dim Employees = New TKService(ConnStr).GetEmployeesForComboBox(C, P, 9).ToList()
        ' Sorted before comparing. The archived terminated employee 000003 is expected as well.
        Assert.Equal({E, "000002", "000003"}, Employees.Select(Function(X) X.EmployeeNumber).OrderBy(Function(X) X))
    End Sub

    ''' <summary>An employee terminated on 10/01/2024 and a night record from 20:00 on the 9th to 04:00 on the 10th.</summary>
    <Fact>
    Public Sub InsertTKAttendanceRecord_refuses_a_record_that_ends_after_the_termination_date()
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            With Cxt.Set(Of Employee)().Single()
                .EmployeeStateCode = "T"
                ' A date with no time, so termination falls at midnight starting the 10th.
                .TerminationDate = #1/10/2024#
            End With
            Cxt.SaveChanges()
        End Using
        ' The record ends at 04:00 on the 10th, after that midnight, and is refused with this
        ' specific exception.
        Assert.Throws(Of TKService.InvalidDatePeriodForTerminatedEmployee)(
            Sub() Call New TKService(ConnStr).InsertTKAttendanceRecord(Record(#1/9/2024 8:00:00 PM#, #1/10/2024 4:00:00 AM#)))
        ' The refused record was not stored.
        Assert.Empty(TestData.Stored(Of TKRecord)(ConnStr))
    End Sub

    ''' <summary>A posted December 2023 and a New Year's Eve night record from 22:00 on the 31st to 06:00 on 01/01/2024.</summary>
    <Fact>
    Public Sub InsertTKAttendanceRecord_refuses_a_record_of_a_posted_month_that_runs_into_the_next_year()
        ' December 2023 is posted, and its dates span the whole month.
        TestData.Add(ConnStr, New PayrollMonth With {.ClusterCode = C, .PropertyCode = P, .PayMonth = "12/2023", .Posted = True,
                                                     .FirstDate = #12/1/2023#, .LastDate = #12/31/2023#, .StartDate = #12/1/2023#, .EndDate = #12/31/2023#,
                                                     .MonthCalendarDays = 31, .MonthPayrollDays = 30, .MonthVacationDays = 31})
        ' Assert.Throws matches the exact type, so a plain Exception is expected here, not a
        ' subclass.
        Assert.Throws(Of Exception)(Sub() Call New TKService(ConnStr).InsertTKAttendanceRecord(Record(#12/31/2023 10:00:00 PM#, #1/1/2024 6:00:00 AM#)))
        ' The refused record was not stored.
        Assert.Empty(TestData.Stored(Of TKRecord)(ConnStr))
    End Sub

End Class
