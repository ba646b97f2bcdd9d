Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Xunit

''' <summary>
''' Bayan timekeeping through the TK service on the SQLite stand-in.
''' </summary>
Public Class TKTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for every test, so each test gets its own database
    ''' file and sees no rows another test wrote.
    ''' </summary>
    Private ReadOnly ConnStr As String = TestData.NewConnectionString()

    ''' <summary>
    ''' Runs before each test. The property rows go in first because the employee row refers to the
    ''' unit, occupation, grade, type and shift codes they create.
    ''' </summary>
    Public Sub New()
        TestData.SeedProperty(ConnStr)
        TestData.SeedEmployee(ConnStr, "000002")
    End Sub

    <Fact>
    Public Sub DailySheetHoldsEveryDayOfTheMonthOnTheEmployeesShift()
        ' The same month is given as first and last, so only January 2024 is filled. Its Sundays,
        ' the shift's off day mapped to type OF, fall on the 7th, 14th, 21st and 28th.
        Call New TK(ConnStr).PopulateDailySheetByEmployeeNumber(TestData.Cluster, TestData.Prop, "000002", TestData.Month, TestData.Month)

        Using Cxt As New BayanEntities(ConnStr)
            Dim Sheets = Cxt.TKDailySheets.Where(Function(S) S.EmployeeNumber = "000002").ToList()
            Assert.Equal(31, Sheets.Count)
            Assert.All(Sheets, Sub(S) Assert.Equal(8D, S.ScheduledHours))
            Assert.Equal({7, 14, 21, 28}, Sheets.Where(Function(S) S.ScheduledVacationTypeCode = "OF").Select(Function(S) S.TKDate.Day).OrderBy(Function(D) D))
        End Using
    End Sub

    <Fact>
    Public Sub AttendanceRecordsOfADayGiveTheEmployeesArrival()
        ' The 10 January record is stored with lowercase type code "a", yet it is expected as that
        ' day's single record. The 11 January record has no end time, and its start is the
        ' arrival.
        TestData.Add(ConnStr, New TKRecord With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .TransTypeCode = "a", .StartDate = #1/10/2024 8:05:00 AM#, .EndDate = #1/10/2024 5:00:00 PM#},
                     New TKRecord With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .TransTypeCode = "A", .StartDate = #1/11/2024 7:55:00 AM#})
        Dim Service As New TK(ConnStr)

        Assert.Equal(CType(#1/10/2024 5:00:00 PM#, Date?), Service.GetTKAttendanceRecords(TestData.Cluster, TestData.Prop, #1/10/2024#, #1/10/2024#, "000002").Single().EndDate)
        Assert.Equal(CType(#1/11/2024 7:55:00 AM#, Date?), Service.GetTKEmployeeArrivalDate(TestData.Cluster, TestData.Prop, "000002", #1/11/2024#))
    End Sub

    ''' <summary>
    ''' The attendance monitor of the property's location on 17 January at nine: 000002 swiped in
    ''' at 8:05 and is present (and late), 000003 has no swipe and is absent, nobody is on leave.
    ''' </summary>
    <Fact>
    Public Sub AttendanceMonitorCountsTheDaysAttendeesAndAbsentees()
        TestData.SeedEmployee(ConnStr, "000003")
        Dim Service As New TK(ConnStr)
        ' The sheet is filled for both employees before the swipe is stored. 17 January 2024 is a
        ' Wednesday, not the Sunday off day, so both are scheduled.
        Service.PopulateDailySheet(TestData.Cluster, TestData.Prop, TestData.Month, TestData.Month, False)
        TestData.Add(ConnStr, New TKLocation With {.ClusterCode = TestData.Cluster, .LocationID = 1, .LocationName = "Main"},
                     New TKLocationProperty With {.ClusterCode = TestData.Cluster, .LocationID = 1, .PropertyCode = TestData.Prop},
                     New TKRecord With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .TransTypeCode = "A", .StartDate = #1/17/2024 8:05:00 AM#})
        Dim Moment As Date = #1/17/2024 9:00:00 AM#

        Assert.Equal("000002", Assert.Single(Service.GetattendeesView(TestData.Cluster, 1, Moment)).EmployeeNumber)
        ' The array holds the absentee, on-leave and late counts, in that order.
        Assert.Equal({1, 0, 1}, {Service.GetAbsetneesCount(TestData.Cluster, 1, Moment), Service.GetOnLeaveCount(TestData.Cluster, 1, Moment), Service.GetLateArrivalEmployeesCount(TestData.Cluster, 1, Moment)})
    End Sub

End Class
