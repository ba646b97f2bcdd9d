Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.Reports
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Xunit

''' <summary>
''' The Daltedex allowances by section, payroll reconciliation (salary distribution), overtime and key HR
''' statistics reports run from their own entries with their choices set as the filter page sets them.
''' </summary>
Public Class MoreReportTests

    ' Allowances by section: the listed allowances keep their own column, the others are summed into
    ' one Others column; the report view is read from the option's list as the filter page chose it.
    <Fact>
    Public Sub Allowances_by_section_keep_listed_allowances_and_sum_the_others()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Add(ConnStr, Master())
        Add(ConnStr, Month("03/2024"), Payroll("03/2024", "000001", 1000D, 900D),
            Allowance("OVT"), Allowance("HSG"), Allowance("FUL"),
            PaidAllowance("OVT", 100D), PaidAllowance("HSG", 50D), PaidAllowance("FUL", 25D))
        Dim Report = Prepare(New CPAMonthlyAllowancesBySection(ConnStr, SourceEnum.Payroll))
        ChooseOther(Report, ReportType.Summarized)
        ChooseOther(Report, EmployeeStatus.Current)
        SetPayMonth(Report, "03/2024")

        Dim Rows = EngineRows(Report, "PayrollReportView").Cast(Of PayrollReportView)().Where(Function(R) R.RecordTypeCode = 7).ToList()

        Assert.Equal({"OVT:100", "ZZOthers:75"}, Rows.Select(Function(R) R.DetailCode & ":" & R.Amount.ToString("0")).OrderBy(Function(S) S))
        Assert.Equal(ReportType.Summarized, Helper.GetReportView(Report.FilterCriteiraObj))
    End Sub

    ' Reconciliation with the salary distribution: the month's calculated net salaries, converted with the
    ' property currency's rate of the month.
    <Fact>
    Public Sub Reconciliation_salary_distribution_lists_the_months_net_salaries()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S", "000002:S")
        Add(ConnStr, Master())
        Add(ConnStr, New PropertyCurrency With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .CurrencyCode = "USD"},
            Month("03/2024"), Payroll("03/2024", "000001", 1000D, 900D), Payroll("03/2024", "000002", 700D, 650D))
        Dim Report = Prepare(New MonthlyPayrollReconciliationReport(ConnStr, SourceEnum.Payroll))
        Report.FilterCriteiraObj.OptionsSelection.Value = New List(Of OptionsEnum) From {OptionsEnum.ShowSalaryDistribution}
        SetPayMonth(Report, "03/2024")

        Dim Rows = EngineRows(Report, "NetSalariesView").Cast(Of NetSalariesView)().ToList()

        Assert.Equal(2, Rows.Sum(Function(R) R.HeadCount))
        Assert.Equal(1550D, Rows.Sum(Function(R) R.Amount))
    End Sub

    ' Overtime: the pay month comes from the report's own date choice (the current pay month).
    <Fact>
    Public Sub Overtime_reads_the_pay_month_of_its_current_pay_month_choice()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Add(ConnStr, Month("03/2024"), Payroll("03/2024", "000001", 1000D, 900D),
            Overtime("02/2024", #2/20/2024#), Overtime("03/2024", #3/4/2024#))
        Dim Report = Prepare(New MonthlyOvertimeReport(ConnStr, SourceEnum.Payroll))
        Report.FilterCriteiraObj.DateSelectionList.Single(Function(D) D.Key = DateSelectionEnum.CurrentPayMonth).Value = "03/2024"

        Dim Row = DirectCast(Assert.Single(EngineRows(Report, "EmployeeOvertimeView")), EmployeeOvertimeView)

        Assert.Equal(4D, Row.PaidHours)
    End Sub

    ' A filter the report refuses (no pay month chosen) answers GenerateReport with the report's own exception.
    <Fact>
    Public Sub Overtime_without_a_pay_month_is_refused_with_the_reports_own_exception()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Dim Report = Prepare(New MonthlyOvertimeReport(ConnStr, SourceEnum.Payroll))

        Assert.Throws(Of Raldano.Daltedex.Entities.Extensions.ReportException)(Function() Report.GenerateReport())
    End Sub

    ' Key HR statistics: the head count of each month up to the pay month, its split by years of service
    ' (share of the head count), last year's head count and the growth over it.
    <Fact>
    Public Sub Key_statistics_count_the_head_count_by_service_and_against_last_year()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S", "000002:S")
        SetStart(ConnStr, "000002", #2/10/2024#, Nothing)
        Add(ConnStr, Master())
        Add(ConnStr, Month("03/2023"), Month("01/2024"), Month("02/2024"), Month("03/2024"),
            Payroll("03/2023", "000001", 1000D, 900D), Payroll("01/2024", "000001", 1000D, 900D), Payroll("02/2024", "000001", 1000D, 900D),
            Payroll("03/2024", "000001", 1000D, 900D), Payroll("02/2024", "000002", 700D, 650D), Payroll("03/2024", "000002", 700D, 650D))
        Dim Report = Prepare(New KeyHumanResourcesStatisticsReport(ConnStr, SourceEnum.Payroll))
        SetPayMonth(Report, "03/2024")

        Dim Rows = EngineRows(Report, "KeyHumanResourcesStatisticsView").Cast(Of KeyHumanResourcesStatisticsView)().ToList()
        Dim Total = Rows.First()
        Dim UnderOneYear = Rows.Single(Function(R) R.Key = KeyHumanResourcesStatisticsReport.KeyName.LessthanOneYearOfService)
        Dim LastYear = Rows.Single(Function(R) R.Key = KeyHumanResourcesStatisticsReport.KeyName.TotalHeadCountLastYearAndGrowth)

        Assert.Equal({"1", "2", "2", "0"}, {Total.JanuaryValue, Total.FebruaryValue, Total.MarchValue, Total.AprilValue})
        Assert.Equal({"0", "1"}, {UnderOneYear.JanuaryValue, UnderOneYear.FebruaryValue})
        Assert.Equal(String.Format("{0:P1}", 0.5), UnderOneYear.FebruaryPercent)
        Assert.Equal("1", LastYear.MarchValue)
        Assert.Equal(String.Format("{0:P1}", 1), LastYear.MarchPercent)
    End Sub

    ' Key HR statistics: an employee's first month of the year counts as an arrival unless he was paid
    ' the month before (last December for January); one who started then after an earlier corporate start
    ' is a transfer in, any other arrival external, and each arrival is a new hire of his grade.
    <Fact>
    Public Sub Key_statistics_split_the_years_arrivals_into_transfers_in_and_external()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S", "000002:S", "000003:S")
        SetStart(ConnStr, "000002", #2/10/2024#, #3/1/2019#)
        Add(ConnStr, Master())
        Add(ConnStr, New Grade With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .GradeCode = "G1", .GradeName = "Grade one"},
            Month("12/2023"), Month("01/2024"), Month("02/2024"),
            Payroll("12/2023", "000001", 1000D, 900D), Payroll("01/2024", "000001", 1000D, 900D), Payroll("01/2024", "000003", 1000D, 900D),
            Payroll("02/2024", "000002", 700D, 650D))
        Dim Report = Prepare(New KeyHumanResourcesStatisticsReport(ConnStr, SourceEnum.Payroll))
        SetPayMonth(Report, "02/2024")

        Dim Rows = EngineRows(Report, "KeyHumanResourcesStatisticsView").Cast(Of KeyHumanResourcesStatisticsView)().ToList()
        Dim TransfersIn = Rows.Single(Function(R) R.Key = KeyHumanResourcesStatisticsReport.KeyName.TotalNumberOfTransfersIn)
        Dim External = Rows.Single(Function(R) R.Key = KeyHumanResourcesStatisticsReport.KeyName.TotalNumberOfTransfersExternal)
        Dim NewHires = Rows.Single(Function(R) R.SubGroupCode = KeyHumanResourcesStatisticsReport.SubGroupName.NewHireByGrade)

        Assert.Equal({Nothing, "1"}, {TransfersIn.JanuaryValue, TransfersIn.FebruaryValue})
        Assert.Equal({"1", Nothing}, {External.JanuaryValue, External.FebruaryValue})
        Assert.Equal({"1", "1"}, {NewHires.JanuaryValue, NewHires.FebruaryValue})
    End Sub


    ' Key HR statistics: a service of more than nineteen and up to twenty years (19.2 here) falls in the
    ' fourteen-to-nineteen band, the last before more than twenty.
    <Fact>
    Public Sub Key_statistics_count_a_service_between_nineteen_and_twenty_years_in_the_fourteen_to_nineteen_band()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        SetStart(ConnStr, "000001", #1/10/2005#, Nothing)
        Add(ConnStr, Master())
        Add(ConnStr, Month("03/2024"), Payroll("03/2024", "000001", 1000D, 900D))
        Dim Report = Prepare(New KeyHumanResourcesStatisticsReport(ConnStr, SourceEnum.Payroll))
        SetPayMonth(Report, "03/2024")

        Dim Rows = EngineRows(Report, "KeyHumanResourcesStatisticsView").Cast(Of KeyHumanResourcesStatisticsView)().
                   Where(Function(R) R.SubGroupCode = KeyHumanResourcesStatisticsReport.SubGroupName.ByService).ToList()
        Dim Band = Rows.Single(Function(R) R.Key = KeyHumanResourcesStatisticsReport.KeyName.FourteenToNineteenYearsOfService)

        Assert.Equal("1", Band.MarchValue)
        Assert.Equal(String.Format("{0:P1}", 1), Band.MarchPercent)
    End Sub

    ' Key HR statistics: an employee who started in a later month of an earlier year (November 2010) is
    ' counted by his service in an earlier month of the year (13.4 years in March 2024).
    <Fact>
    Public Sub Key_statistics_count_by_service_one_who_started_in_a_later_month_of_an_earlier_year()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        SetStart(ConnStr, "000001", #11/5/2010#, Nothing)
        Add(ConnStr, Master())
        Add(ConnStr, Month("03/2024"), Payroll("03/2024", "000001", 1000D, 900D))
        Dim Report = Prepare(New KeyHumanResourcesStatisticsReport(ConnStr, SourceEnum.Payroll))
        SetPayMonth(Report, "03/2024")

        Dim Band = EngineRows(Report, "KeyHumanResourcesStatisticsView").Cast(Of KeyHumanResourcesStatisticsView)().
                   Single(Function(R) R.Key = KeyHumanResourcesStatisticsReport.KeyName.TenToFourteenYearsOfService)

        Assert.Equal("1", Band.MarchValue)
    End Sub

    Private Sub SetStart(ConnStr As String, Number As String, StartDate As Date, CorporateStartDate As Date?)
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            Dim Employee = Cxt.Set(Of Employee)().Single(Function(E) E.EmployeeNumber = Number)
            Employee.StartDate = StartDate : Employee.CorporateStartDate = CorporateStartDate : Employee.GradeCode = "G1"
            Cxt.SaveChanges()
        End Using
    End Sub



    Private Function Payroll(PayMonth As String, Number As String, BasicSalary As Decimal, NetSalary As Decimal) As MonthlyPayroll
        Return New MonthlyPayroll With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = PayMonth, .EmployeeNumber = Number, .UnitID = 1, .PayrollUnitID = 1, .GradeCode = "G1",
                                        .EmployeeTypeCode = "S", .CurrencyCode = "USD", .BasicSalary = BasicSalary, .ActualBasicSalary = BasicSalary, .DueSalary = BasicSalary,
                                        .NetSalary = NetSalary, .GrossSalary = NetSalary, .TotalAllowances = 175D, .ExchangeRate = 1.0, .Calculated = True, .Terminated = False}
    End Function

    Private Function Allowance(Code As String) As Allowance
        Return New Allowance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .AllowanceCode = Code, .AllowanceName = Code}
    End Function

    Private Function PaidAllowance(Code As String, Amount As Decimal) As Raldano.Daltedex.Entities.MonthlyPayrollAllowance
        Return New Raldano.Daltedex.Entities.MonthlyPayrollAllowance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .ForMonth = "03/2024", .EmployeeNumber = "000001", .AllowanceCode = Code, .TotalAmount = Amount}
    End Function

    Private Function Overtime(PayMonth As String, OTDate As Date) As Overtime
        Return New Overtime With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .PayMonth = PayMonth, .OTDate = OTDate,
                                  .DocumentNumber = OTDate.ToString("MMdd"), .OTTypeCode = "N", .PayRate = 10D, .OTHours = 4D, .OTAmount = 40D, .Accrued = False}
    End Function

End Class
