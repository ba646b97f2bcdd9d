Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Views.Attendance.Monitor
Imports Xunit
Imports TKService = Raldano.Daltedex.Business.TK.TK

''' <summary>
''' The attendance monitor through the Daltedex TK service: today's late arrivals and their latency,
''' the employees a user may watch, the rule that only an arrival fingerprint opens a late arrival,
''' and the lists over sheets that lack a first arrival, a leave or an archived transaction.
''' </summary>
Public Class TKMonitoringTests

    ''' <summary>
    ''' Read once per instance. xUnit builds a new instance for each test, so each test runs the
    ''' constructor's seeding against the string it gets here.
    ''' </summary>
    Private ReadOnly ConnStr As String = TestData.NewConnectionString()
    ''' <summary>
    ''' Shared cluster, property and employee keys. E is the employee SeedPropertyAndEmployee
    ''' stores, which the constructor then fetches with Single().
    ''' </summary>
    Private Const C As String = TestData.Cluster, P As String = TestData.PropertyCode, E As String = TestData.EmployeeNumber
    ''' <summary>
    ''' User 9 is linked to unit 1 alone. Every service call in this class passes this ID, so that
    ''' one link decides which units each query may reach.
    ''' </summary>
    Private Const UserID As Integer = 9

    ''' <summary>
    ''' Unit 1 "Front" with unit 2 "Kitchen" under it, user 9 watching unit 1, a cook's occupation and
    ''' grade, the day shift 08:00-16:00, and employee 000001 in unit 1 with card C01.
    ''' </summary>
    Public Sub New()
        ' Must run before the lookup below, whose Single() needs the seed to have stored exactly
        ' one employee.
        TestData.SeedPropertyAndEmployee(ConnStr)
        ' Unit 2's ParentUnitID of 1 gives the one-level hierarchy that the subordinate tests
        ' walk. The cook occupation is attached to both units, so an employee of either unit may
        ' hold it.
        TestData.Add(ConnStr,
                     New AdminUnit With {.ClusterCode = C, .PropertyCode = P, .UnitID = 1, .UnitName = "Front"},
                     New AdminUnit With {.ClusterCode = C, .PropertyCode = P, .UnitID = 2, .UnitName = "Kitchen", .ParentUnitID = 1},
                     New UserUnit With {.ClusterCode = C, .PropertyCode = P, .UserID = UserID, .UnitID = 1},
                     New Occupation With {.ClusterCode = C, .PropertyCode = P, .OccupationCode = "CK", .OccupationName = "Cook"},
                     New Grade With {.ClusterCode = C, .PropertyCode = P, .GradeCode = "G1", .GradeName = "One", .GradeNameAlternate = "Un"},
                     New OccupationGrade With {.ClusterCode = C, .PropertyCode = P, .OccupationCode = "CK", .GradeCode = "G1"},
                     New UnitOccupation With {.ClusterCode = C, .PropertyCode = P, .UnitID = 1, .OccupationCode = "CK"},
                     New UnitOccupation With {.ClusterCode = C, .PropertyCode = P, .UnitID = 2, .OccupationCode = "CK"},
                     New EmployeeType With {.ClusterCode = C, .PropertyCode = P, .EmployeeTypeCode = "FT", .EmployeeTypeName = "Full time"},
                     New TKShift With {.ClusterCode = C, .PropertyCode = P, .ShiftCode = "D", .ShiftName = "Day",
                                       .StartTime = #1/1/2000 8:00:00 AM#, .EndTime = #1/1/2000 4:00:00 PM#, .ShiftHours = 8D, .WorkingHours = 8D})
        ' A separate context edits the stored employee after TestData.Add has saved the unit,
        ' occupation, grade and type rows his new values point to.
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            Dim Employee = Cxt.Set(Of Employee)().Single()
            ' C01 is the card number the tests pass to AddDay for this employee.
            Employee.UnitID = 1 : Employee.OccupationCode = "CK" : Employee.GradeCode = "G1" : Employee.EmployeeTypeCode = "FT" : Employee.TKNumber = "C01"
            Cxt.SaveChanges()
        End Using
    End Sub

    ''' <summary>
    ''' The employee's sheet of 10/01/2024 on the day shift, opened from the archived transaction of his
    ''' card, whose first arrival is his record of the given type at the given time (taken on Device,
    ''' with the leave VacationTypeCode, when given).
    ''' </summary>
    Private Sub AddDay(EmployeeNumber As String, Number As Integer, Card As String, TransTypeCode As String, Arrival As Date,
                       Optional Device As Integer? = Nothing, Optional VacationTypeCode As String = Nothing)
        ' The archived transaction, the record and the sheet's TransactionID and
        ' FirstArrivalNumber all take Number, which ties the three rows together. Callers use 1
        ' for the seeded employee and 2 for the kitchen employee.
        TestData.Add(ConnStr,
                     New TKTransactionsArchive With {.TransactionID = Number, .CardNumber = Card, .PostTypeCode = TransTypeCode, .DateTime = Arrival},
                     New TKRecord With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = EmployeeNumber, .TransTypeCode = TransTypeCode,
                                        .StartDate = Arrival, .RecordNumber = Number, .StartDeviceNumber = Device, .VacationTypeCode = VacationTypeCode},
                     New TKDailySheet With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = EmployeeNumber, .TKDate = #1/10/2024#, .ShiftCode = "D",
                                            .TransactionID = Number, .FirstArrivalNumber = Number})
    End Sub

    ''' <summary>Employee 000002, a cook in unit 2 (under unit 1) with card C02.</summary>
    Private Sub AddKitchenEmployee()
        ' Only the tests that call this see a second employee. User 9 can reach his unit 2 only
        ' through its parent, unit 1.
        TestData.Add(ConnStr, New Employee With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = "000002", .EmployeeStateCode = "C", .GenderCode = "M",
                                                 .UnitID = 2, .OccupationCode = "CK", .GradeCode = "G1", .EmployeeTypeCode = "FT", .TKNumber = "C02"})
    End Sub

    ''' <summary>
    ''' Every late-arrival query here uses 10/01/2024, user 9, Nothing for the four filters, and
    ''' False, 0, 0 for the last arguments. Only the subordinate flag varies.
    ''' </summary>
    Private Function LateArrivals(IncludeSubordinates As Boolean) As SearchResult(Of LateArrival)
        Return New TKService(ConnStr).GetTodaysLateArrival(#1/10/2024#, IncludeSubordinates, UserID, Nothing, Nothing, Nothing, Nothing, False, 0, 0)
    End Function

    <Fact>
    Public Sub GetTodaysLateArrival_lists_the_employee_once_with_his_arrival_fingerprint_unit_and_his_propertys_shift()
        ' An 08:20 arrival of type A, twenty minutes after the day shift's 08:00 start.
        AddDay(E, 1, "C01", "A", #1/10/2024 8:20:00 AM#)
        ' Another property's shift of the same code.
        TestData.Add(ConnStr, New TKShift With {.ClusterCode = C, .PropertyCode = "P2", .ShiftCode = "D", .ShiftName = "Day",
                                                .StartTime = #1/1/2000 9:00:00 AM#, .EndTime = #1/1/2000 5:00:00 PM#, .ShiftHours = 8D, .WorkingHours = 8D})
        ' The shift with code D now also exists under property P2, starting at 09:00. Expecting
        ' 08:00 below shows the shift is matched on property as well as on code.
        Dim Result = LateArrivals(False)
        ' A count of 1 together with Single() shows the second shift did not duplicate the row.
        Assert.Equal(1, Result.TotalCount)
        Dim Row = Result.Rows.Single()
        Assert.Equal(E, Row.EmployeeBasicDetails.EmployeeNumber)
        Assert.Equal(#1/10/2024 8:20:00 AM#, Row.CheckInDate.Value)
        Assert.Equal("Front", Row.UnitName)
        Assert.Equal("Cook", Row.OccupationName)
        ' The shift's start time of day, placed on the sheet date of 10/01/2024.
        Assert.Equal(#1/10/2024 8:00:00 AM#, Row.ExpectedArrivalTime)
        ' Check-in minus expected arrival: 08:20 - 08:00 = 20 minutes.
        Assert.Equal(TimeSpan.FromMinutes(20), Row.Latency)
    End Sub

    <Fact>
    Public Sub GetTodaysLateArrival_leaves_out_an_employee_without_a_sheet_today()
        ' The kitchen employee is within reach once subordinates are included, but he gets no
        ' AddDay, so he has no sheet on the 10th.
        AddKitchenEmployee()
        AddDay(E, 1, "C01", "A", #1/10/2024 8:20:00 AM#)
        ' Subordinates are included here, so his absence comes from the missing sheet and not from
        ' the unit scope.
        Assert.Equal({E}, LateArrivals(True).Rows.Select(Function(R) R.EmployeeBasicDetails.EmployeeNumber).ToArray())
    End Sub

    <Fact>
    Public Sub GetTodaysLateArrival_leaves_out_an_employee_whose_first_record_is_no_arrival_fingerprint()
        ' Same 08:20 time as the listed case. Only the type L differs, so the type alone must drop
        ' the row.
        AddDay(E, 1, "C01", "L", #1/10/2024 8:20:00 AM#)
        Dim Result = LateArrivals(False)
        ' Both the count and the rows are checked, so the total must follow the same filter as the
        ' rows.
        Assert.Equal(0, Result.TotalCount)
        Assert.Empty(Result.Rows)
    End Sub

    <Fact>
    Public Sub GetTodaysLateArrival_reaches_the_employees_of_the_units_under_the_users_unit_only_with_subordinates()
        AddKitchenEmployee()
        ' Both employees are late: 08:20 and 08:40 against the 08:00 start.
        AddDay(E, 1, "C01", "A", #1/10/2024 8:20:00 AM#)
        AddDay("000002", 2, "C02", "A", #1/10/2024 8:40:00 AM#)
        ' Without subordinates, only unit 1's employee comes back, because user 9 is linked to
        ' unit 1 alone.
        Assert.Equal({E}, LateArrivals(False).Rows.Select(Function(R) R.EmployeeBasicDetails.EmployeeNumber).ToArray())
        ' Sorted before comparing, so the service's row order plays no part in the check.
        Assert.Equal({E, "000002"}, LateArrivals(True).Rows.Select(Function(R) R.EmployeeBasicDetails.EmployeeNumber).OrderBy(Function(N) N).ToArray())
    End Sub

    ''' <summary>
    ''' Checked in now: the first arrival has no leave and was taken on device 5; the kitchen
    ''' employee's sheet names no first arrival. Both are listed.
    ''' </summary>
    <Fact>
    Public Sub GetNowFingerprint_lists_sheets_without_leave_or_first_arrival_with_the_device_names()
        AddKitchenEmployee()
        ' Device 5 carries a name and an alternate name. AddDay below passes 5 as the record's
        ' StartDeviceNumber.
        TestData.Add(ConnStr, New TKDevice With {.ClusterCode = C, .DeviceNumber = 5, .DeviceName = "Gate", .DeviceNameAlternate = "Porte"})
        AddDay(E, 1, "C01", "A", #1/10/2024 8:20:00 AM#, 5)
        ' The kitchen employee gets an archived transaction and a sheet, but no TKRecord and no
        ' FirstArrivalNumber.
        TestData.Add(ConnStr, New TKTransactionsArchive With {.TransactionID = 2, .CardNumber = "C02", .PostTypeCode = "A", .DateTime = #1/10/2024 8:40:00 AM#},
                     New TKDailySheet With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = "000002", .TKDate = #1/10/2024#, .ShiftCode = "D", .TransactionID = 2})
        ' Sorted by employee number, so Rows(0) is 000001 and Rows(1) is 000002.
        Dim Rows = New TKService(ConnStr).GetNowFingerprint(#1/10/2024#, True, UserID, Nothing, Nothing, Nothing, Nothing, False, 0, 0).Rows.
                   OrderBy(Function(R) R.EmployeeBasicDetails.EmployeeNumber).ToList()
        Assert.Equal(2, Rows.Count)
        Assert.Null(Rows(0).VacationTypeCode)
        Assert.Equal("Gate", Rows(0).CheckInDeviceName)
        Assert.Equal("Porte", Rows(0).CheckInDeviceNameAlternate)
        ' Even without a first arrival, the expected time comes from the day shift (08:00), while
        ' the device number stays empty.
        Assert.Equal(#1/10/2024 8:00:00 AM#, Rows(1).ExpectedArrivalTime.Value)
        Assert.Null(Rows(1).CheckInDeviceNumber)
    End Sub

    ''' <summary>No departure fingerprint ends the first arrival; the kitchen employee's sheet has no archived transaction.</summary>
    <Fact>
    Public Sub GetImmediateLeave_lists_the_employee_with_the_alternate_grade_name_and_skips_a_sheet_without_transaction()
        AddKitchenEmployee()
        AddDay(E, 1, "C01", "A", #1/10/2024 8:20:00 AM#)
        ' This sheet has no TransactionID. It is the one the test expects to be skipped.
        TestData.Add(ConnStr, New TKDailySheet With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = "000002", .TKDate = #1/10/2024#, .ShiftCode = "D"})
        ' The first arrival's record has no EndDate here.
        Dim Rows = New TKService(ConnStr).GetImmediateLeave(#1/10/2024#, True, UserID, Nothing, Nothing, Nothing, Nothing, False, 0, 0).Rows
        Assert.Equal({E}, Rows.Select(Function(R) R.EmployeeBasicDetails.EmployeeNumber).ToArray())
        ' Un is the alternate grade name set in the constructor.
        Assert.Equal("Un", Rows.Single().GradeNameAlternate)
    End Sub

    ''' <summary>
    ''' The first arrival ends at 16:00: the kitchen employee's departure fingerprint at 16:00 leaves
    ''' the employee listed; his own departure fingerprint at 16:00 takes him off.
    ''' </summary>
    <Fact>
    Public Sub GetImmediateLeave_matches_the_departure_fingerprint_of_the_employee_only()
        AddKitchenEmployee()
        AddDay(E, 1, "C01", "A", #1/10/2024 8:20:00 AM#)
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            ' AddDay's record is the only TKRecord at this point, so Single() finds it. Its end of
            ' 16:00 is the time both departures below use.
            Cxt.Set(Of TKRecord)().Single().EndDate = #1/10/2024 4:00:00 PM#
            Cxt.SaveChanges()
        End Using
        ' Same type and time as the end of E's arrival, but for employee 000002. E must still be
        ' listed.
        TestData.Add(ConnStr, New TKRecord With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = "000002", .TransTypeCode = "L", .StartDate = #1/10/2024 4:00:00 PM#, .RecordNumber = 2})
        Assert.Equal({E}, New TKService(ConnStr).GetImmediateLeave(#1/10/2024#, True, UserID, Nothing, Nothing, Nothing, Nothing, False, 0, 0).Rows.Select(Function(R) R.EmployeeBasicDetails.EmployeeNumber).ToArray())
        ' E's own departure at 16:00. After it, the list is empty.
        TestData.Add(ConnStr, New TKRecord With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .TransTypeCode = "L", .StartDate = #1/10/2024 4:00:00 PM#, .RecordNumber = 3})
        Assert.Empty(New TKService(ConnStr).GetImmediateLeave(#1/10/2024#, True, UserID, Nothing, Nothing, Nothing, Nothing, False, 0, 0).Rows)
    End Sub

    <Fact>
    Public Sub GetIncludedInTodaysVacation_gives_the_leave_name_of_the_first_arrivals_vacation_type()
        ' Leave type S carries both names the row must show.
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "S", .LeaveName = "Sick", .LeaveNameAlternate = "Malade"})
        ' S is set on the first arrival record, not on the sheet, so the row's leave names must be
        ' reached through that record.
        AddDay(E, 1, "C01", "A", #1/10/2024 8:20:00 AM#, VacationTypeCode:="S")
        ' S is also the vacation type the query asks for.
        Dim Row = New TKService(ConnStr).GetIncludedInTodaysVacation(#1/10/2024#, "S", False, UserID, Nothing, Nothing, Nothing, Nothing, False, 0, 0).Rows.Single()
        Assert.Equal("Sick", Row.LeaveName)
        Assert.Equal("Malade", Row.LeaveNameAlternate)
    End Sub

    ''' <summary>Delay 15 minutes on the 08:00 shift: 08:20 in unit 1 is delayed, 08:10 in unit 2 is not.</summary>
    <Fact>
    Public Sub GetTodaysAdminUnitDelayedArrival_counts_arrivals_the_delay_or_more_after_the_shift_start()
        AddKitchenEmployee()
        AddDay(E, 1, "C01", "A", #1/10/2024 8:20:00 AM#)
        ' 08:10 is 10 minutes after the start, under the 15-minute delay, so it is not counted.
        ' 08:20 is 20 minutes after and is counted.
        AddDay("000002", 2, "C02", "A", #1/10/2024 8:10:00 AM#)
        ' Subordinates are on, so both unit 1 and unit 2 get a row. 15 is the delay in minutes.
        Dim Rows = New TKService(ConnStr).GetTodaysAdminUnitDelayedArrival(#1/10/2024#, True, UserID, Nothing, Nothing, 15, Nothing, Nothing, False, 0, 0).Rows.
                   OrderBy(Function(R) R.UnitID).ToList()
        ' One row per unit. Each row counts its employees and, separately, its delayed ones: unit
        ' 1 has 1 of 1, unit 2 has 0 of 1.
        Assert.Equal({1, 2}, Rows.Select(Function(R) R.UnitID).ToArray())
        Assert.Equal({1, 1}, Rows.Select(Function(R) R.EmployeesCount).ToArray())
        Assert.Equal({1, 0}, Rows.Select(Function(R) R.DelayedArrivalCount).ToArray())
    End Sub

End Class
