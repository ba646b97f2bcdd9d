Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.Reports
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Xunit

''' <summary>
''' The Daltedex R5 (yearly income tax exemptions) and new employees reports run from their own entries,
''' their rows read back from the report engine's stand-in; then the new employees report's filters.
''' </summary>
Public Class R5AndNewEmployeesTests

    ' R5: per employee and pay month of the chosen year, the in-kind allowance exemption (the TRN
    ' allowance's, recurring, so spread over the year's two pay months) and the other exemptions, each
    ' record counted once; another year's rows are left out.
    <Fact>
    Public Sub R5_lists_the_years_in_kind_and_other_exemptions_of_each_employee()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Add(ConnStr, Dollar())
        InCountry(ConnStr)
        Add(ConnStr, Month("12/2023"), Month("01/2024"), Month("02/2024"),
            New Allowance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .AllowanceCode = "TRN", .AllowanceName = "Transport", .Recurring = True},
            New IncomeTaxExemptionType With {.ClusterCode = Cluster, .ExemptionTypeID = 1, .ExemptionTypeName = "Benefit"},
            New IncomeTaxExemptionType With {.ClusterCode = Cluster, .ExemptionTypeID = 5, .ExemptionTypeName = "Family"},
            Tax("01/2024", 1, "T", Nothing, Nothing, Nothing), Tax("01/2024", 2, "E", "TRN", 1, -600D), Tax("01/2024", 3, "E", Nothing, 5, -200D),
            Tax("12/2023", 1, "E", Nothing, 5, -900D))
        Dim Report = Prepare(New R5Report(ConnStr, SourceEnum.Payroll))
        Report.FilterCriteiraObj.OtherOptionsSelectionList.Single().Value = "2024"

        Dim Rows = EngineRows(Report, "ExemptionView").Cast(Of ExemptionView)().ToList()

        Assert.All(Rows, Sub(R) Assert.Equal("01/2024", R.PayMonth))
        Dim InKind = Assert.Single(Rows, Function(R) R.Inkind)
        Assert.Equal(R5Report.EmployeeType.Contract, InKind.EmployeeType)
        Assert.Equal(300D, InKind.TotalAmount)
        Assert.Equal(100D, Assert.Single(Rows, Function(R) Not R.Inkind).TotalAmount)
    End Sub


    Private Function Tax(PayMonth As String, RecordNumber As Integer, RecordType As String, AllowanceCode As String, ExemptionTypeID As Integer?, ExemptionAmount As Decimal?) As MonthlyPayrollTaxCalculation
        Return New MonthlyPayrollTaxCalculation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = PayMonth, .ForMonth = PayMonth, .EmployeeNumber = "000001", .RecordNumber = RecordNumber,
                                                      .RecordType = RecordType, .AllowanceCode = AllowanceCode, .ExemptionTypeID = ExemptionTypeID, .ExemptionAmount = ExemptionAmount}
    End Function

    ' New employees, date range: the employees who started within the dates, with their salary in their
    ' currency's format, their occupation and unit.
    <Fact>
    Public Sub New_employees_lists_those_starting_within_its_dates()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S", "000002:S")
        Add(ConnStr, Dollar(), New Occupation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .OccupationCode = "CK", .OccupationName = "Cook"})
        Change(ConnStr, "000002", Sub(E)
                                      E.StartDate = #2/10/2024#
                                      E.OccupationCode = "CK"
                                  End Sub)

        Dim Row = DirectCast(Assert.Single(EngineRows(ForDates(ConnStr), "NewEmployeeReportView")), NewEmployeeReportView)

        Assert.Equal("000002", Row.EmployeeNumber)
        Assert.Equal("Cook", Row.OccupationName)
        Assert.Equal("U1", Row.Level1UnitCode)
        Assert.Equal(New Decimal?(1000D), Row.BasicSalary)
        Assert.Equal("#,##0.00", Row.DecimalFormat)
        Assert.Equal("Dollar", Row.CurrencyName)
    End Sub

    ' Filter rule: an employee of a type whose salaries the user may not see is listed without a salary.
    <Fact>
    Public Sub New_employees_hides_the_salary_of_a_type_the_user_may_not_see_salaries_of()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S", "000002:M")
        Add(ConnStr, Dollar(), New UserEmployeeType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .UserID = UserID, .EmployeeTypeCode = "M", .CanViewSalaries = False})
        For Each Number In {"000001", "000002"}
            Change(ConnStr, Number, Sub(E) E.StartDate = #2/10/2024#)
        Next

        Dim Rows = EngineRows(ForDates(ConnStr), "NewEmployeeReportView").Cast(Of NewEmployeeReportView)().OrderBy(Function(R) R.EmployeeNumber).ToList()

        Assert.Equal({New Decimal?(1000D), Nothing}, Rows.Select(Function(R) R.BasicSalary))
    End Sub

    ' Date range: both of its dates are in it, so an employee who started on the last date is listed.
    <Fact>
    Public Sub New_employees_lists_one_starting_on_the_last_date_of_its_range()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S", "000002:S")
        Add(ConnStr, Dollar())
        Change(ConnStr, "000002", Sub(E) E.StartDate = #2/29/2024#)
        Dim Report = Prepare(New NewEmployeesReport(ConnStr, SourceEnum.None))
        Report.FilterCriteiraObj.DateSelectionList.Single(Function(D) D.Key = DateSelectionEnum.ShowOnlyInThisMonth).Value = False
        SetDate(Report, DateSelectionEnum.FromDate, #2/1/2024#)
        SetDate(Report, DateSelectionEnum.ToDate, #2/29/2024#)

        Dim Row = DirectCast(Assert.Single(EngineRows(Report, "NewEmployeeReportView")), NewEmployeeReportView)

        Assert.Equal("000002", Row.EmployeeNumber)
    End Sub

    ' Filter rule, pay month mode: the employees with a termination (not reverted) in the pay month.
    <Fact>
    Public Sub New_employees_of_a_pay_month_are_those_with_a_termination_in_it()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S", "000002:S", "000003:S")
        Add(ConnStr, Dollar(), Month("03/2024"), Termination("000001", False), Termination("000002", True))
        Dim Report = Prepare(New NewEmployeesReport(ConnStr, SourceEnum.None))
        SetPayMonth(Report, "03/2024")

        Dim Row = DirectCast(Assert.Single(EngineRows(Report, "NewEmployeeReportView")), NewEmployeeReportView)

        Assert.Equal("000001", Row.EmployeeNumber)
    End Sub

    Private Function Termination(Number As String, Reverted As Boolean) As Raldano.Daltedex.Entities.CareerTermination
        Return New Raldano.Daltedex.Entities.CareerTermination With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = Number, .MovementDate = #3/15/2024#, .PayMonth = "03/2024", .Reverted = Reverted}
    End Function

    ''' <summary>The report in date-range mode for February 2024 (this-month switched off).</summary>
    Private Function ForDates(ConnStr As String) As NewEmployeesReport
        Dim Report = Prepare(New NewEmployeesReport(ConnStr, SourceEnum.None))
        Report.FilterCriteiraObj.DateSelectionList.Single(Function(D) D.Key = DateSelectionEnum.ShowOnlyInThisMonth).Value = False
        SetDate(Report, DateSelectionEnum.FromDate, #2/1/2024#)
        SetDate(Report, DateSelectionEnum.ToDate, #3/1/2024#)
        Return Report
    End Function



End Class
