Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.Reports
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Xunit

''' <summary>
''' Daltedex reports run as the program runs them: the report registers its choices
''' (InitializeFilterSelection), the filter page fills the choices the report registered, and the
''' report reads them back under the names it reads them by.
''' </summary>
Public Class OptionTests

    ' Employees eligible for an allowance: the allowance is the one chosen in the report's own Allowance
    ' choice; employees holding only another allowance are left out.
    <Fact>
    Public Sub Eligible_for_allowance_lists_the_holders_of_the_allowance_chosen_in_its_own_choice()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S", "000002:S")
        Add(ConnStr, New Allowance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .AllowanceCode = "HA", .AllowanceName = "Housing"},
            New Allowance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .AllowanceCode = "TA", .AllowanceName = "Transport"},
            Holds("000001", "HA", 250D), Holds("000002", "TA", 80D))
        Dim Report = Prepare(New EmployeesEligibleForAllowanceReport(ConnStr, SourceEnum.HumanResources))
        Choose(Report, "Allowance", "HA")

        Dim Row = DirectCast(Assert.Single(EngineRows(Report, "EmployeesEligibleForAllowanceView")), EmployeesEligibleForAllowanceView)

        Assert.Equal("000001", Row.EmployeeNumber)
        Assert.Equal(250D, Row.AllowanceAmount)
    End Sub

    ' Employees eligible for an allowance: each row names the chosen allowance.
    <Fact>
    Public Sub Eligible_for_allowance_names_the_allowance_on_each_row()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Add(ConnStr, New Allowance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .AllowanceCode = "HA", .AllowanceName = "Housing"}, Holds("000001", "HA", 250D))
        Dim Report = Prepare(New EmployeesEligibleForAllowanceReport(ConnStr, SourceEnum.HumanResources))
        Choose(Report, "Allowance", "HA")

        Dim Row = DirectCast(Assert.Single(EngineRows(Report, "EmployeesEligibleForAllowanceView")), EmployeesEligibleForAllowanceView)

        Assert.Equal("Housing", Row.AllowanceName)
    End Sub

    ' End-of-month vacation cost by month: the year is the one chosen in the report's own Year choice;
    ' the months of other years are left out. Cost = closing balance x basic salary / payroll days.
    <Fact>
    Public Sub EOM_vacation_cost_by_month_reads_the_year_chosen_in_its_own_choice()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Add(ConnStr, Master())
        Add(ConnStr, New VacationType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .VacationTypeCode = "AL", .VacationTypeName = "Annual leave", .Accrued = True},
            Month("03/2023"), Month("03/2024"), Payroll("03/2023", 900D), Payroll("03/2024", 3000D),
            Balance("03/2023", 4D), Balance("03/2024", 10D))
        Dim Report = Prepare(New SummaryEOMVacationCostByMonthReport(ConnStr, SourceEnum.Payroll))
        Choose(Report, "Year", "2024")

        Dim Row = DirectCast(Assert.Single(EngineRows(Report, "SummaryEOMVacationCostByMonthView")), SummaryEOMVacationCostByMonthView)

        Assert.Equal("2024", Row.Year)
        Assert.Equal(1000D, Row.Amount)
    End Sub

    ' A pay month range offered under other names (income tax by period: FromPayMonth, ToPayMonth) is read
    ' as the report's from and to pay months.
    <Fact>
    Public Sub Income_tax_by_period_reads_its_own_from_and_to_pay_month_choices()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Add(ConnStr, Dollar())
        InCountry(ConnStr)
        Add(ConnStr, Month("01/2024"), Month("02/2024"), Month("03/2024"),
            Payroll("01/2024", 1000D, 40D), Payroll("02/2024", 1000D, 45D), Payroll("03/2024", 1000D, 50D))
        Dim Report = Prepare(New IncomeTaxbyPeriodReport(ConnStr, SourceEnum.Payroll))
        Report.FilterCriteiraObj.DateSelectionList.Single(Function(D) D.Key = DateSelectionEnum.FromPayMonth).Value = "02/2024"
        Report.FilterCriteiraObj.DateSelectionList.Single(Function(D) D.Key = DateSelectionEnum.ToPayMonth).Value = "03/2024"

        Dim Engine = Generate(Report)
        Dim Rows = RowsOf(Engine, "PayrollReportView").Cast(Of PayrollReportView)().ToList()

        Assert.Equal({"02/2024", "03/2024"}, Rows.Select(Function(R) R.DetailCode))
        ' The rendered cross-tab gives the employee's tax of each chosen month in its own column.
        Dim Line = Engine.RenderedLines.Single(Function(L) L.BandName = "Cross_Tab1")
        Assert.Equal({"45", "50"}, {Line.Item("02/2024/Cross_Tab1_Sum1"), Line.Item("03/2024/Cross_Tab1_Sum1")})
    End Sub

    ' A date range offered under other names (training course attendance: From, To) is read as the
    ' report's from and to dates.
    <Fact>
    Public Sub Training_course_attendance_reads_its_own_from_and_to_choices()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Add(ConnStr,
            New TRSubject With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .SubjectID = 1, .SubjectName = "Safety"},
            New TRCours With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .CourseCode = "FA", .CourseName = "First aid", .SubjectID = 1},
            New TRCourseCalendar With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .CourseCalendarID = 1, .CourseCode = "FA", .StartDate = #3/4/2024#, .Cost = 50D},
            New TRCourseCalendar With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .CourseCalendarID = 2, .CourseCode = "FA", .StartDate = #5/6/2024#, .Cost = 50D},
            New TREmployeeCours With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .CourseCalendarID = 1, .Taken = True, .Attendance = 90D},
            New TREmployeeCours With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .CourseCalendarID = 2, .Taken = True, .Attendance = 100D})
        Dim Report = Prepare(New TrainingCourseAttendanceReport(ConnStr, SourceEnum.None))
        Report.FilterCriteiraObj.DateSelectionList.Single(Function(D) D.Key = DateSelectionEnum.From).Value = #3/1/2024#
        Report.FilterCriteiraObj.DateSelectionList.Single(Function(D) D.Key = DateSelectionEnum.To).Value = #3/31/2024#

        Dim Row = DirectCast(Assert.Single(EngineRows(Report, "TrainingCourseAttendance")), Views.BuiltIn.Training.TrainingCourseAttendance)

        Assert.Equal(#3/4/2024#, Row.StartDate)
    End Sub

    ' The sort and the grouping the page chooses are stored as their lists' Integer keys; the report reads
    ' them as its sort and grouping (overtime: sorted by number, grouped by document).
    <Fact>
    Public Sub Overtime_reads_the_sort_and_grouping_chosen_by_their_keys()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Add(ConnStr, Month("03/2024"))
        Dim Report = Prepare(New MonthlyOvertimeReport(ConnStr, SourceEnum.Payroll))
        Report.FilterCriteiraObj.DateSelectionList.Single(Function(D) D.Key = DateSelectionEnum.CurrentPayMonth).Value = "03/2024"
        Report.FilterCriteiraObj.SortingSelectionOption.Value = CInt(ReportSortingOption.EmployeeNumber)
        Report.FilterCriteiraObj.GroupingSelectionOption.Value = CInt(GroupByOptions.Document)

        Dim Engine = Generate(Report)

        Assert.NotNull(RenderedLine(Engine, "SortByCode=True"))
        Assert.NotNull(RenderedLine(Engine, "GroupByDocument=True"))
    End Sub

    ''' <summary>As the filter page does: the listed choice registered under the caption takes the text of the item with the key.</summary>
    Private Sub Choose(Report As ReportBaseNew, CaptionKey As String, Key As String)
        Dim Choice = Report.FilterCriteiraObj.OtherOptionsSelectionList.OfType(Of DataSourceSelection(Of OtherOptionsEnum, KeyValuePair(Of String, String)))().
            Single(Function(O) O.Description = Lexicon.GetLexicon(CaptionKey))
        Choice.Value = Choice.DataSource.Single(Function(I) I.Key = Key).Value
    End Sub

    Private Function Holds(Number As String, Code As String, Amount As Decimal) As EmployeeAllowance
        Return New EmployeeAllowance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = Number, .AllowanceCode = Code, .AllowanceAmount = Amount, .StartDate = #1/1/2024#}
    End Function

    Private Function Month(PayMonth As String) As PayrollMonth
        Dim First = Date.ParseExact(PayMonth, "MM/yyyy", Globalization.CultureInfo.InvariantCulture)
        Return New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = PayMonth, .FirstDate = First, .LastDate = First.AddMonths(1).AddDays(-1), .StartDate = First, .EndDate = First.AddMonths(1).AddDays(-1), .Posted = True}
    End Function

    Private Function Payroll(PayMonth As String, BasicSalary As Decimal, Optional IncomeTax As Decimal = 0D) As MonthlyPayroll
        Return New MonthlyPayroll With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = PayMonth, .EmployeeNumber = "000001", .UnitID = 1, .PayrollUnitID = 1,
                                        .EmployeeTypeCode = "S", .CurrencyCode = "USD", .BasicSalary = BasicSalary, .MonthPayrollDays = 30D, .IncomeTax = IncomeTax, .ExchangeRate = 1.0, .Calculated = True}
    End Function

    Private Function Balance(PayMonth As String, CloseBalance As Decimal) As MonthlyPayrollVacation
        Return New MonthlyPayrollVacation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = PayMonth, .EmployeeNumber = "000001", .VacationTypeCode = "AL", .CloseBalance = CloseBalance}
    End Function

    ' Cloning an empty list gives an empty clone list.
    <Fact>
    Public Sub ListClone_of_an_empty_list_gives_an_empty_list()
        Assert.Empty(Helper.ListClone(New List(Of String)(), New Dictionary(Of String, Object)()))
    End Sub

End Class
