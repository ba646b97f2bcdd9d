Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.Reports
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Xunit

''' <summary>
''' The Daltedex reports run from their own entries (getDatasource) on data each test makes, their rows read
''' back from the report engine's stand-in; then the filter rules they rest on.
''' </summary>
Public Class ReportTests

    ' HR list: the warnings report gives one row a warning, with the warning type's name.
    <Fact>
    Public Sub Warnings_report_lists_each_warning_with_its_type_name()
        ' NewConnectionString names a new GUID-based database file for each call, so rows seeded
        ' by one test never reach another test's report.
        Dim ConnStr = NewConnectionString()
        ' Seed stores employee 000001 with type S, which is the type whose UserEmployeeType row
        ' lets user 1 view it, so this employee can pass the report's employee filter.
        Seed(ConnStr, "000001:S")
        ' The warning holds only the code W1; the test expects the report to look up the name
        ' "Late arrival" from the WarningType row with that code.
        Add(ConnStr,
            New WarningType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .WarningTypeCode = "W1", .WarningTypeName = "Late arrival"},
            New EmployeeWarning With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .WarningID = 1, .EmployeeNumber = "000001",
                                      .WarningDate = #3/5/2024#, .WarningTypeCode = "W1", .WarningDescription = "Late three times"})

        ' No date choice is set, yet the test expects the warning dated 3/5/2024 to come back.
        ' "Warning" is the name the rows are registered under in the generated report.
        Dim Rows = EngineRows(Prepare(New Warning(ConnStr, SourceEnum.None)), "Warning")

        ' Assert.Single fails unless exactly one row came back, and the DirectCast also checks
        ' that the row is of the HR Warning view type.
        Dim Row = DirectCast(Assert.Single(Rows), Views.BuiltIn.HR.Warning)
        Assert.Equal("000001", Row.EmployeeNumber)
        Assert.Equal("Late arrival", Row.WarningTypeName)
        Assert.Equal("Late three times", Row.WarningDescription)
    End Sub

    ' Attendance/TK: the error log report gives the log rows of the report's employees, each with the
    ' time of its entry.
    <Fact>
    Public Sub Attendance_error_log_report_lists_the_log_rows_of_the_reports_employees()
        ' A fresh database for this test alone.
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        ' Two log entries for the same employee and TKNumber on different March days, both inside
        ' the date range set below.
        Add(ConnStr,
            New TKErrorLog With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .LogID = 1, .EmployeeNumber = "000001", .TKNumber = "T1", .LogDate = #3/5/2024 8:15:00 AM#},
            New TKErrorLog With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .LogID = 2, .EmployeeNumber = "000001", .TKNumber = "T1", .LogDate = #3/6/2024 9:00:00 AM#})
        ' This report is built with SourceEnum.TimeKeeping, while the other reports here use
        ' SourceEnum.None.
        Dim Report = Prepare(New AttendanceErrorLogReport(ConnStr, SourceEnum.TimeKeeping))
        ' SetDate first removes any choice of the same kind and then adds the new one, so each
        ' kind holds a single value.
        SetDate(Report, DateSelectionEnum.FromDate, #3/1/2024#)
        SetDate(Report, DateSelectionEnum.ToDate, #3/31/2024#)

        ' The rows are sorted by DateLog so the assertions don't depend on the order the report
        ' returns; Rows(0) is then the 3/5 08:15 entry.
        Dim Rows = EngineRows(Report, "AttendanceErrorLogView").Cast(Of AttendanceErrorLogView)().OrderBy(Function(R) R.DateLog).ToList()

        Assert.Equal(2, Rows.Count)
        Assert.All(Rows, Sub(R) Assert.Equal("T1", R.TKNumber))
        ' The expected value includes the time of day 08:15, so DateLog keeps the entry's time and
        ' not only its date.
        Assert.Equal(#3/5/2024 8:15:00 AM#, Rows(0).DateLog)
    End Sub

    ' HR vacations: only vacations that start within the report's dates are listed.
    <Fact>
    Public Sub Vacation_details_report_keeps_only_vacations_starting_within_its_dates()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        ' The February vacation, from 2/10 to 2/14, starts inside the range; the April one, on
        ' 4/1, does not. Their day counts, 5 and 2, tell the two rows apart.
        Add(ConnStr,
            New VacationType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .VacationTypeCode = "AL", .VacationTypeName = "Annual leave"},
            New EmployeeVacation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .VacationTypeCode = "AL", .AdjustmentFlag = "N",
                                       .StartDate = #2/10/2024#, .EndDate = #2/14/2024#, .VacationDays = 5D},
            New EmployeeVacation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .VacationTypeCode = "AL", .AdjustmentFlag = "N",
                                       .StartDate = #4/1/2024#, .EndDate = #4/2/2024#, .VacationDays = 2D})
        Dim Report = Prepare(New EmployeeVacationDetailsReport(ConnStr, SourceEnum.None))
        SetDate(Report, DateSelectionEnum.FromDate, #2/1/2024#)
        ' 2024 is a leap year, so 2/29 is the last day of February.
        SetDate(Report, DateSelectionEnum.ToDate, #2/29/2024#)

        ' A single row with 5 vacation days can only be the February vacation.
        Dim Row = DirectCast(Assert.Single(EngineRows(Report, "EmployeeVacationDetailsView")), EmployeeVacationDetailsView)
        Assert.Equal(5D, Row.VacationDays)
        ' The name comes from the VacationType row whose code is AL.
        Assert.Equal("Annual leave", Row.VacationTypeName)
    End Sub

    ' Training: the courses an employee took that start within the report's dates, with the course,
    ' its subject and the attendance; courses not taken or starting outside the dates are left out.
    <Fact>
    Public Sub Training_course_attendance_lists_the_courses_taken_within_its_dates()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        ' Three course dates: 3/4 and 3/11 fall in March, while 5/6 does not. Calendar 2 is marked
        ' not taken, so only calendar 1 is both taken and in range.
        Add(ConnStr,
            New TRSubject With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .SubjectID = 1, .SubjectName = "Safety"},
            New TRCours With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .CourseCode = "FA", .CourseName = "First aid", .SubjectID = 1},
            Calendar(1, #3/4/2024#), Calendar(2, #3/11/2024#), Calendar(3, #5/6/2024#),
            Taken(1, True, 90D), Taken(2, False, 0D), Taken(3, True, 100D))
        Dim Report = Prepare(New TrainingCourseAttendanceReport(ConnStr, SourceEnum.None))
        SetDate(Report, DateSelectionEnum.FromDate, #3/1/2024#)
        SetDate(Report, DateSelectionEnum.ToDate, #3/31/2024#)

        Dim Row = DirectCast(Assert.Single(EngineRows(Report, "TrainingCourseAttendance")), Views.BuiltIn.Training.TrainingCourseAttendance)

        Assert.Equal("First aid", Row.CourseName)
        Assert.Equal("Safety", Row.SubjectName)
        ' The start date comes from the calendar entry, 3/4, and not from the employee's course
        ' row.
        Assert.Equal(#3/4/2024#, Row.StartDate)
        ' The expected value is a nullable Decimal to match the view's Attendance type; 90 is the
        ' value given to Taken(1, ...).
        Assert.Equal(New Decimal?(90D), Row.Attendance)
    End Sub

    ''' <summary>
    ''' Every calendar entry is for course FA with a fixed cost of 50; the ID is what Taken links
    ''' to.
    ''' </summary>
    Private Function Calendar(ID As Integer, StartDate As Date) As TRCourseCalendar
        Return New TRCourseCalendar With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .CourseCalendarID = ID, .CourseCode = "FA", .StartDate = StartDate, .Cost = 50D}
    End Function

    ''' <summary>
    ''' Each row is for employee 000001. Only the calendar ID, the taken flag and the attendance
    ''' vary.
    ''' </summary>
    Private Function Taken(CalendarID As Integer, IsTaken As Boolean, Attendance As Decimal) As TREmployeeCours
        Return New TREmployeeCours With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .CourseCalendarID = CalendarID, .Taken = IsTaken, .Attendance = Attendance}
    End Function

    ' Filter rule: an employee whose type the user may not view is in no report.
    <Fact>
    Public Sub Employees_of_a_type_the_user_may_not_view_are_left_out()
        Dim ConnStr = NewConnectionString()
        ' Employee 000002 has type M, and no UserEmployeeType row gives user 1 that type.
        Seed(ConnStr, "000001:S", "000002:M")
        ' Both warnings have the same date and no type, so only the employee's type tells them
        ' apart.
        Add(ConnStr,
            New EmployeeWarning With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .WarningID = 1, .EmployeeNumber = "000001", .WarningDate = #3/5/2024#},
            New EmployeeWarning With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .WarningID = 2, .EmployeeNumber = "000002", .WarningDate = #3/5/2024#})

        Dim Rows = EngineRows(Prepare(New Warning(ConnStr, SourceEnum.None)), "Warning")

        Assert.Equal("000001", DirectCast(Assert.Single(Rows), Views.BuiltIn.HR.Warning).EmployeeNumber)
    End Sub

    ' Filter rule: with employees selected in the session, only those are reported.
    <Fact>
    Public Sub Employees_selected_in_the_session_narrow_the_report()
        Dim ConnStr = NewConnectionString()
        ' Both employees are of type S, so the type rule alone would keep both.
        Seed(ConnStr, "000001:S", "000003:S")
        ' The EmployeesArray row uses session S1, the same SessionID that Prepare gives the
        ' report, and it selects only 000003.
        Add(ConnStr,
            New EmployeesArray With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .SessionID = Session, .EmployeeNumber = "000003"},
            New EmployeeWarning With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .WarningID = 1, .EmployeeNumber = "000001", .WarningDate = #3/5/2024#},
            New EmployeeWarning With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .WarningID = 2, .EmployeeNumber = "000003", .WarningDate = #3/6/2024#})

        Dim Rows = EngineRows(Prepare(New Warning(ConnStr, SourceEnum.None)), "Warning")

        ' 000001 is viewable and has a warning, but it is left out because it is not in the
        ' session's selection.
        Assert.Equal("000003", DirectCast(Assert.Single(Rows), Views.BuiltIn.HR.Warning).EmployeeNumber)
    End Sub

End Class
