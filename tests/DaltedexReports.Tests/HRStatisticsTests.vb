Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.Reports
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Xunit

''' <summary>
''' The Daltedex HR statistics reports run from their own entries on data each test makes, their rows read
''' back from the report engine's stand-in.
''' </summary>
Public Class HRStatisticsTests

    ' Manning breakdown: the head count of a grade is the employees paid in the pay month (current), of
    ' whom those who started in the month are also counted as joiners.
    <Fact>
    Public Sub Manning_breakdown_counts_current_staff_and_the_months_joiners_by_grade()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Add(ConnStr,
            New Grade With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .GradeCode = "G1", .GradeName = "Grade one"},
            New Employee With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000002", .EmployeeTypeCode = "S",
                               .UnitID = 1, .EmployeeStateCode = "C", .GenderCode = "F", .CurrencyCode = "USD", .GradeCode = "G1",
                               .EmployeeFullName = "Employee 000002", .EmployeeStandardName = "Employee 000002", .EmployeeShortName = "E000002",
                               .StartDate = #3/10/2024#, .BirthDate = #1/1/1995#, .CurrentBasicSalary = 1000D},
            New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .FirstDate = #3/1/2024#, .LastDate = #3/31/2024#, .StartDate = #3/1/2024#, .EndDate = #3/31/2024#, .Posted = True},
            New MonthlyPayroll With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = "000001", .UnitID = 1, .PayrollUnitID = 1, .EmployeeTypeCode = "S", .CurrencyCode = "USD"},
            New MonthlyPayroll With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = "000002", .UnitID = 1, .PayrollUnitID = 1, .EmployeeTypeCode = "S", .CurrencyCode = "USD"})
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            Cxt.Set(Of Employee)().Single(Function(E) E.EmployeeNumber = "000001").GradeCode = "G1"
            Cxt.SaveChanges()
        End Using
        Dim Report = Prepare(New ManningBreakdownReport(ConnStr, SourceEnum.HumanResources))
        SetPayMonth(Report, "03/2024")

        Dim HeadCounts = EngineRows(Report, "ManningBreakdownView").Cast(Of ManningBreakdownView)().Where(Function(R) R.RecordCode = "1").ToList()

        Assert.Equal(2, HeadCounts.Single(Function(R) R.GroupCode = "1").Amount)
        Dim Joiners = HeadCounts.Single(Function(R) R.GroupCode = "2")
        Assert.Equal(1, Joiners.Amount)
        Assert.Equal("Grade one", Joiners.GradeName)
        Assert.DoesNotContain(HeadCounts, Function(R) R.GroupCode = "3")
    End Sub

    ' Attendance/TK: employees who keep no attendance record are listed once each; those who keep one
    ' and those terminated are not.
    <Fact>
    Public Sub Employees_without_attendance_lists_each_current_employee_without_an_attendance_record_once()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S", "000002:S", "000003:S", "000004:S")
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            For Each E In Cxt.Set(Of Employee)().Where(Function(X) X.EmployeeNumber <> "000002").ToList()
                E.AttendanceRecord = False
            Next
            Cxt.Set(Of Employee)().Single(Function(E) E.EmployeeNumber = "000003").EmployeeStateCode = "T"
            Cxt.SaveChanges()
        End Using

        Dim Rows = EngineRows(Prepare(New EmployeesWithoutAttendanceReport(ConnStr, SourceEnum.TimeKeeping)), "EmployeeView")

        Assert.Equal({"000001", "000004"}, Rows.Cast(Of EmployeeView)().Select(Function(R) R.EmployeeNumber).OrderBy(Function(N) N))
    End Sub

    ' Employee profile: a profile row per reported employee with its lookup names, and its sections
    ' (here the dependants) hold only the rows of the reported employees.
    <Fact>
    Public Sub Employee_profile_gives_the_profile_and_dependants_of_the_reported_employees_only()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S", "000002:M")
        Add(ConnStr,
            New EmployeeDependant With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .DependantNumber = 1, .DependantName = "Sara", .BirthDate = #6/1/2015#, .MIBeneficiary = True},
            New EmployeeDependant With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000002", .DependantNumber = 1, .DependantName = "Omar", .BirthDate = #6/1/2016#})
        Dim Report = Prepare(New EmployeeProfileReport(ConnStr, SourceEnum.HumanResources))

        Dim Engine = Generate(Report)

        Dim Profile = DirectCast(Assert.Single(RowsOf(Engine, "EmployeeProfileView")), EmployeeProfileView)
        Dim Dependant = DirectCast(Assert.Single(RowsOf(Engine, "EmployeeDependantView")), EmployeeDependantView)

        Assert.Equal("000001", Profile.EmployeeNumber)
        Assert.Equal("Staff", Profile.EmployeeTypeName)
        Assert.Equal("Sara", Dependant.DependantName)
        Assert.True(Dependant.CoveredByMedicalInsurance)
    End Sub

End Class
