Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.Reports
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Xunit

''' <summary>
''' One test a Daltedex report family the other test files leave out (payslips, terminations, ticket
''' statements, taken vacations, social security and tax forms, ...), each through one report's own
''' entry on data the test makes, its rows read back from the report engine's stand-in.
''' </summary>
Public Class FamilyTests

    ' Payslips: the pay month's allowance lines of the reported employees, with the allowance's name
    ' and whether it is paid in kind; other months' lines are left out.
    <Fact>
    Public Sub Payslip_lists_the_pay_months_allowance_lines_with_their_names()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Add(ConnStr, Month("02/2024"), Month("03/2024"), Payroll("02/2024", "000001", 1000D), Payroll("03/2024", "000001", 1000D),
            New Allowance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .AllowanceCode = "HSG", .AllowanceName = "Housing", .Inkind = True},
            PaidAllowance("02/2024", "HSG", 90D), PaidAllowance("03/2024", "HSG", 120D))
        Dim Report = Prepare(New PayslipReport(ConnStr, SourceEnum.Payroll))
        SetPayMonth(Report, "03/2024")

        Dim Row = DirectCast(Assert.Single(EngineRows(Report, "MonthlyPayrollAllowance")), Raldano.Daltedex.Business.Reports.MonthlyPayrollAllowance)

        Assert.Equal("Housing", Row.AllowanceName)
        Assert.Equal(New Decimal?(120D), Row.TotalAmount)
        Assert.True(Row.InKind)
    End Sub

    ' Terminations: in this-month mode the employees whose termination (not reverted) falls in the pay
    ' month, with the termination's date.
    <Fact>
    Public Sub Terminated_employees_of_this_month_are_those_terminated_in_the_pay_month()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S", "000002:S", "000003:S")
        Add(ConnStr, Termination("000001", #3/15/2024#, "03/2024", False), Termination("000002", #3/20/2024#, "03/2024", True),
            Termination("000003", #2/10/2024#, "02/2024", False))
        Dim Report = Prepare(New TerminatedEmployeesReport(ConnStr, SourceEnum.HumanResources))
        SetPayMonth(Report, "03/2024")

        Dim Row = DirectCast(Assert.Single(EngineRows(Report, "EmployeeView")), EmployeeView)

        Assert.Equal("000001", Row.EmployeeNumber)
        Assert.Equal(New Date?(#3/15/2024#), Row.TerminationDate)
    End Sub

    ' Tickets: the ticket statement gives the ticket entries dated within the report's dates, with the
    ' age group's name.
    <Fact>
    Public Sub Ticket_statement_lists_the_ticket_entries_within_its_dates()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Add(ConnStr, New AgeGroup With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .AgeGroupCode = "A", .AgeGroupName = "Adult", .AgeLimit = 99D},
            Ticket(#1/31/2024#, True, 1D), Ticket(#3/31/2024#, True, 0.5D), Ticket(#5/31/2024#, False, 1D))
        Dim Report = Prepare(New TicketStatementReport(ConnStr, SourceEnum.HumanResources))
        SetDate(Report, DateSelectionEnum.FromDate, #2/1/2024#)
        SetDate(Report, DateSelectionEnum.ToDate, #4/30/2024#)

        Dim Row = DirectCast(Assert.Single(EngineRows(Report, "EmployeeTicket")), Views.Custom.Workflow.Ticket.EmployeeTicket)

        Assert.Equal(#3/31/2024#, Row.TicketDate)
        Assert.Equal("Adult", Row.AgeGroupName)
        Assert.Equal(0.5D, Row.TicketCount)
    End Sub

    ' Taken vacations: the days of the vacations (not credits) starting within the dates, summed per
    ' employee and vacation type.
    <Fact>
    Public Sub Total_taken_vacations_sum_the_days_taken_per_vacation_type()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Add(ConnStr, New VacationType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .VacationTypeCode = "AL", .VacationTypeName = "Annual leave"},
            Vacation(#2/5/2024#, 3D, False), Vacation(#2/20/2024#, 2D, False), Vacation(#2/25/2024#, 30D, True), Vacation(#4/1/2024#, 1D, False))
        Dim Report = Prepare(New TotalTakenVacationsReport(ConnStr, SourceEnum.HumanResources))
        SetDate(Report, DateSelectionEnum.FromDate, #2/1/2024#)
        SetDate(Report, DateSelectionEnum.ToDate, #2/29/2024#)

        Dim Row = DirectCast(Assert.Single(EngineRows(Report, "TotalTakenVacationsView")), TotalTakenVacationsView)

        Assert.Equal("Annual leave", Row.VacationTypeName)
        Assert.Equal(5D, Row.VacationDays)
    End Sub

    ' Social security forms: a subscription form for each social security member paid in the pay
    ' month, with the social security salary; employees who are not members get none.
    <Fact>
    Public Sub Social_security_subscription_forms_are_for_the_members_paid_in_the_pay_month()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S", "000002:S")
        Add(ConnStr, Dollar(), Month("03/2024"), Payroll("03/2024", "000001", 1000D), Payroll("03/2024", "000002", 800D))
        InCountry(ConnStr)
        Change(ConnStr, "000001", Sub(E)
                                      E.SSMember = True
                                      E.SSNumber = "SS-1"
                                  End Sub)
        Dim Report = Prepare(New SocialSecuritySubscriptionFormReport(ConnStr, SourceEnum.Payroll))
        SetPayMonth(Report, "03/2024")

        Dim Row = DirectCast(Assert.Single(EngineRows(Report, "SSSubscriptionFormView")), SSSubscriptionFormView)

        Assert.Equal("SS-1", Row.SSNumber)
        Assert.Equal(1000D, Row.SSSalary)
        ' The form's amounts take the format of the local currency, the currency of the property's country.
        Assert.Equal("#,##0.00|2", Row.CurrencyFormat & "|" & Row.CurrencyDecimal)
    End Sub

    ' Tax forms: the AR2 declaration, one a pay month, totals the pay month's gross salaries, income tax
    ' and taxable in-kind allowances of all employees, each at its payroll's exchange rate.
    <Fact>
    Public Sub AR2_totals_the_pay_months_gross_salaries_income_tax_and_taxable_in_kind_allowances()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S", "000002:S")
        Add(ConnStr, Dollar(),
            New PropertyPreference With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .AlternateLanguageCode = "ENG", .MinimumAdminUnitLevel = 1, .MaximumAdminUnitLevel = 3},
            Month("03/2024"), Payroll("03/2024", "000001", 1000D, 50D, 1.0), Payroll("03/2024", "000002", 2000D, 80D, 0.5),
            New Allowance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .AllowanceCode = "CAR", .AllowanceName = "Car", .Inkind = True, .Taxable = True},
            New Allowance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .AllowanceCode = "MEAL", .AllowanceName = "Meal", .Inkind = True, .Taxable = False},
            PaidAllowance("03/2024", "CAR", 200D), PaidAllowance("03/2024", "MEAL", 40D), PaidAllowance("03/2024", "CAR", 100D, "000002"))
        InCountry(ConnStr)
        Dim Report = Prepare(New AR2Report(ConnStr, SourceEnum.Payroll))
        SetPayMonth(Report, "03/2024")

        Dim Row = DirectCast(Assert.Single(EngineRows(Report, "AR2View")), AR2View)

        Assert.Equal({"03", "2024"}, {Row.Month, Row.Year})
        Assert.Equal(2000D, Row.TotalGrossSalaries)
        Assert.Equal(90D, Row.TotalIncomeTax)
        Assert.Equal(250D, Row.TotalTaxableInkindAlloawnces)
    End Sub

    ' Head counts: each employee paid in the pay month counts once for his nationality, with the
    ' nationality's name and his unit.
    <Fact>
    Public Sub Head_count_by_nationality_counts_the_pay_months_employees_by_nationality()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S", "000002:S", "000003:S")
        Add(ConnStr, New Country With {.ClusterCode = Cluster, .CountryCode = "JO", .NationalityName = "Jordanian"},
            New Country With {.ClusterCode = Cluster, .CountryCode = "EG", .NationalityName = "Egyptian"},
            Posted(Month("03/2024")), Payroll("03/2024", "000001", 1000D), Payroll("03/2024", "000002", 1000D))
        For Each Number In {"000001", "000003"}
            Change(ConnStr, Number, Sub(E) E.NationalityCode = "JO")
        Next
        Change(ConnStr, "000002", Sub(E) E.NationalityCode = "EG")
        Dim Report = Prepare(New HeadCountByNationalityReport(ConnStr, SourceEnum.Payroll))
        SetPayMonth(Report, "03/2024")

        Dim Rows = EngineRows(Report, "HeadCountByNationalityView").Cast(Of HeadCountByNationalityView)().OrderBy(Function(R) R.EmployeeNumber).ToList()

        Assert.Equal({"000001:Jordanian:1", "000002:Egyptian:1"}, Rows.Select(Function(R) R.EmployeeNumber & ":" & R.NationalityName & ":" & R.NationalityCount))
        Assert.Equal("Front Office", Rows(0).Level1UnitName)
    End Sub

    ' Exceptions: against the month before, an employee paid for the first time is New, a changed
    ' basic salary is listed with both salaries; an unchanged employee is not listed.
    <Fact>
    Public Sub Monthly_exceptions_list_new_employees_and_changed_salaries_against_the_month_before()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S", "000002:S", "000003:S")
        Add(ConnStr, Dollar(), Month("02/2024"), Month("03/2024"),
            Payroll("02/2024", "000001", 1000D), Payroll("02/2024", "000002", 700D),
            Payroll("03/2024", "000001", 1100D), Payroll("03/2024", "000002", 700D), Payroll("03/2024", "000003", 500D))
        Dim Report = Prepare(New MonthlyExceptionReport(ConnStr, SourceEnum.Payroll))
        SetPayMonth(Report, "03/2024")

        Dim Rows = EngineRows(Report, "MonthlyExceptionView").Cast(Of MonthlyExceptionView)().ToList()

        Assert.Equal({"000001:BasicSalary:1000:1100", "000003:New:0:500"}, Rows.Select(Function(R) R.EmployeeNumber & ":" & R.Type & ":" & R.PreviousBasicSalary.ToString("0") & ":" & R.NewBasicSalary.ToString("0")))
    End Sub

    ' Discrepancies: per pay month of the chosen range, the net salaries and head count of the month
    ' against those of the month before.
    <Fact>
    Public Sub Discrepancy_by_month_sets_each_months_salaries_and_head_count_against_the_month_before()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S", "000002:S")
        Add(ConnStr, Dollar(), New PayrollSetup With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .MasterCurrencyCode = "USD"},
            Month("02/2024"), Month("03/2024"),
            Payroll("02/2024", "000001", 1000D), Payroll("03/2024", "000001", 1000D), Payroll("03/2024", "000002", 600D))
        Dim Report = Prepare(New DiscrepancyByMonthReport(ConnStr, SourceEnum.Payroll))
        SetPayMonthRange(Report, "02/2024", "03/2024")

        Dim Rows = EngineRows(Report, "DiscrepancyByMonthView").Cast(Of DiscrepancyByMonthView)().ToList()

        Assert.Equal({"02/2024:1000:1:0:0", "03/2024:1600:2:1000:1"},
                     Rows.Select(Function(R) R.PayMonth & ":" & R.CurrentSalaries.ToString("0") & ":" & R.CurrentCount & ":" & R.Salary.ToString("0") & ":" & R.PropertyCount))
    End Sub

    ' City ledger: a row per city ledger document of the pay month, with the document's amount and the
    ' employee's basic salary and currency.
    <Fact>
    Public Sub City_ledger_lists_the_pay_months_documents_per_employee()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S", "000002:S")
        Add(ConnStr, Dollar(), Month("02/2024"), Month("03/2024"), Payroll("02/2024", "000001", 1000D), Payroll("03/2024", "000001", 1000D), Payroll("03/2024", "000002", 800D),
            Ledger("02/2024", "D0", 10D), Ledger("03/2024", "D1", 25D), Ledger("03/2024", "D2", 40D))
        Dim Report = Prepare(New MonthlyCityLedgerReport(ConnStr, SourceEnum.Payroll))
        SetPayMonth(Report, "03/2024")

        Dim Rows = EngineRows(Report, "MonthlyCityLedgerView").Cast(Of MonthlyCityLedgerView)().OrderBy(Function(R) R.DocumentNumber).ToList()

        Assert.Equal({"D1:25", "D2:40"}, Rows.Select(Function(R) R.DocumentNumber & ":" & R.CityLedgerAmount.ToString("0")))
        Assert.All(Rows, Sub(R) Assert.Equal("Dollar", R.CurrencyName))
        Assert.Equal(1000D, Rows(0).BasicSalary)
    End Sub

    ' Vacation balances: the pay month's closing balance of each vacation type for each employee paid
    ' in the month; a type without a balance gives zero.
    <Fact>
    Public Sub Vacation_EOM_balances_give_each_types_closing_balance_of_the_pay_month()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Add(ConnStr, New VacationType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .VacationTypeCode = "AL", .VacationTypeName = "Annual leave"},
            New VacationType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .VacationTypeCode = "SL", .VacationTypeName = "Sick leave"},
            Month("02/2024"), Month("03/2024"), Payroll("03/2024", "000001", 1000D),
            New MonthlyPayrollVacation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "02/2024", .EmployeeNumber = "000001", .VacationTypeCode = "AL", .CloseBalance = 8D},
            New MonthlyPayrollVacation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = "000001", .VacationTypeCode = "AL", .CloseBalance = 10D})
        Dim Report = Prepare(New VacationEOMBalancesReport(ConnStr, SourceEnum.Payroll))
        SetPayMonth(Report, "03/2024")

        Dim Rows = EngineRows(Report, "VacationEOMBalancesView").Cast(Of VacationEOMBalancesView)().OrderBy(Function(R) R.VacationTypeCode).ToList()

        Assert.Equal({"Annual leave:10", "Sick leave:0"}, Rows.Select(Function(R) R.VacationTypeName & ":" & R.CloseBalance.Value.ToString("0")))
    End Sub

    ' Payroll lists: one row per employee and figure of the pay month (basic salary under record type
    ' 3, net salary under 12, ...); other months are left out.
    <Fact>
    Public Sub Monthly_payroll_list_gives_each_employees_figures_of_the_pay_month()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Add(ConnStr, Dollar(), Month("02/2024"), Month("03/2024"), Payroll("02/2024", "000001", 900D, 90D), Payroll("03/2024", "000001", 1000D, 100D))
        Dim Report = Prepare(New MonthlyPayRollListReport(ConnStr, SourceEnum.Payroll))
        SetPayMonth(Report, "03/2024")

        Dim Rows = EngineRows(Report, "Payroll").Cast(Of Views.BuiltIn.Payroll.MonthlyPayrollList.Payroll)().ToList()

        Assert.All(Rows, Sub(R) Assert.Equal("03/2024", R.PayMonth))
        Assert.Equal(1000D, Rows.Single(Function(R) R.RecordTypeCode = 3).Amount)
        Assert.Equal(900D, Rows.Single(Function(R) R.RecordTypeCode = 12).Amount)
    End Sub

    ' Payroll management: the calculated payrolls of the pay month in the master currency (the
    ' payroll's rate over the master currency's rate of the month); a payroll not calculated is left out,
    ' and the summary totals agree with the detail rows.
    <Fact>
    Public Sub Payroll_management_gives_the_calculated_payrolls_in_the_master_currency()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S", "000002:S", "000003:S")
        Change(ConnStr, "000002", Sub(E) E.CurrencyCode = "EUR")
        Dim Uncalculated = Payroll("03/2024", "000003", 700D)
        Uncalculated.Calculated = False
        Add(ConnStr, Dollar(), New Currency With {.ClusterCode = Cluster, .CurrencyCode = "EUR", .CurrencyName = "Euro", .CurrencyDecimals = 2},
            New PayrollSetup With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .MasterCurrencyCode = "USD"},
            New MonthlyExchangeRate With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .CurrencyCode = "USD", .ExchangeRate = 0.5},
            Month("03/2024"), Payroll("03/2024", "000001", 1000D), Payroll("03/2024", "000002", 300D, 0D, 2.0), Uncalculated)
        Dim Report = Prepare(New MonthlyPayRollManagementReport(ConnStr, SourceEnum.Payroll))
        ChooseOther(Report, EmployeeStatus.Current)
        SetPayMonth(Report, "03/2024")

        Dim Rows = EngineRows(Report, "MonthlyPayRollManagementView").Cast(Of MonthlyPayRollManagementView)().OrderBy(Function(R) R.EmployeeNumber).ToList()

        Assert.Equal({"000001:2000", "000002:1200"}, Rows.Select(Function(R) R.EmployeeNumber & ":" & R.NetSalary.ToString("0")))
        ' The summary totals agree with the detail rows.
        Dim Totals = DirectCast(Assert.Single(EngineRows(Report, "SummeryTotalsView")), SummeryTotalsView)
        Assert.Equal(3200.0, Totals.TotalPayments, 6)
    End Sub

    ' Allowances and deductions by month: each allowance and deduction summed over the employees per pay
    ' month of the year up to the pay month.
    <Fact>
    Public Sub Allowances_and_deductions_by_month_sum_each_line_per_month_of_the_year()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Add(ConnStr, Master())
        Add(ConnStr, Month("12/2023"), Month("01/2024"), Month("02/2024"),
            Payroll("12/2023", "000001", 1000D), Payroll("01/2024", "000001", 1000D), Payroll("02/2024", "000001", 1000D),
            New Allowance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .AllowanceCode = "HSG", .AllowanceName = "Housing"},
            New Deduction With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .DeductionCode = "LN", .DeductionName = "Loan"},
            PaidAllowance("12/2023", "HSG", 70D), PaidAllowance("01/2024", "HSG", 80D), PaidAllowance("02/2024", "HSG", 90D),
            New MonthlyPayrollDeduction With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "02/2024", .ForMonth = "02/2024", .EmployeeNumber = "000001", .DeductionCode = "LN", .TotalAmount = 30D})
        Dim Report = Prepare(New AllowancesAndDeductionsByMonthReport(ConnStr, SourceEnum.Payroll))
        SetPayMonth(Report, "02/2024")

        Dim Engine = Generate(Report)
        Dim Rows = RowsOf(Engine, "PayrollReportView").Cast(Of PayrollReportView)().ToList()

        Assert.Equal({"7:Housing:01/2024:80", "7:Housing:02/2024:90", "8:Loan:02/2024:30"},
                     Rows.Select(Function(R) R.RecordTypeCode & ":" & R.DetailName & ":" & R.PayMonth & ":" & R.Amount.ToString("0")))
        ' The rendered cross-tab gives each line's month its own column.
        Dim Housing = Engine.RenderedLines.Single(Function(L) L.BandName = "Cross_Tab1" AndAlso L.Item("Row").Contains("Housing"))
        Dim Loan = Engine.RenderedLines.Single(Function(L) L.BandName = "Cross_Tab1" AndAlso L.Item("Row").Contains("Loan"))
        Assert.Equal({"80", "90", "", "30"}, {Housing.Item("01/2024/Cross_Tab1_Sum1"), Housing.Item("02/2024/Cross_Tab1_Sum1"), Loan.Item("01/2024/Cross_Tab1_Sum1"), Loan.Item("02/2024/Cross_Tab1_Sum1")})
    End Sub

    ' Age bands: each employee's age in whole years and its band of the report's rank step (10 years
    ' by default): 33 is the fourth band, 30 to 40.
    <Fact>
    Public Sub Employees_by_age_put_each_employee_in_the_band_of_his_age()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Change(ConnStr, "000001", Sub(E) E.BirthDate = Date.Today.AddDays(-33 * 365))
        Dim Report = Prepare(New EmployeesByAgeReport(ConnStr, SourceEnum.HumanResources))

        Dim Row = DirectCast(Assert.Single(EngineRows(Report, "EmployeesByAgeView")), EmployeesByAgeView)

        Assert.Equal({33, 4, 30, 40}, {Row.Age, Row.Rank, CInt(Row.LowerLimit), CInt(Row.UpperLimit)})
    End Sub

    ' An age not yet reached is not counted: 39 years and about eight months is 39, in the band 30 to 40.
    <Fact>
    Public Sub Employees_by_age_count_only_the_whole_years_lived()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Change(ConnStr, "000001", Sub(E) E.BirthDate = Date.Today.AddDays(-(39 * 365 + 240)))
        Dim Report = Prepare(New EmployeesByAgeReport(ConnStr, SourceEnum.HumanResources))

        Dim Row = DirectCast(Assert.Single(EngineRows(Report, "EmployeesByAgeView")), EmployeesByAgeView)

        Assert.Equal({39, 4, 30, 40}, {Row.Age, Row.Rank, CInt(Row.LowerLimit), CInt(Row.UpperLimit)})
    End Sub

    ' Check lists: a row per employee and pre-employment check list item, marked X where the employee's
    ' item is checked.
    <Fact>
    Public Sub Pre_employment_check_list_marks_the_items_each_employee_has_checked()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Add(ConnStr, New EmploymentCheckList With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .CLCode = 1, .CLName = "Medical test"},
            New EmploymentCheckList With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .CLCode = 2, .CLName = "Police record"},
            New EmployeeCheckList With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .CLCode = 1, .Checked = True},
            New EmployeeCheckList With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .CLCode = 2, .Checked = False})

        Dim Rows = EngineRows(Prepare(New Pre_EmploymentCheckListReoprt(ConnStr, SourceEnum.HumanResources)), "Pre_EmployeementCheckListView").Cast(Of Pre_EmployeementCheckListView)().OrderBy(Function(R) R.CheckListCode).ToList()

        Assert.Equal({"Medical test:X", "Police record:"}, Rows.Select(Function(R) R.CHeckListName & ":" & R.Status))
    End Sub

    ' Salary movements: each employee's latest posted increase, its date and amount; an increase not
    ' posted is not counted.
    <Fact>
    Public Sub Employees_last_increase_gives_the_latest_posted_increase()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Add(ConnStr, Movement(1, #1/1/2023#, True), Increase(1, 100D), Movement(2, #1/1/2024#, True), Increase(2, 150D), Movement(3, #6/1/2024#, False), Increase(3, 999D))

        Dim Row = DirectCast(Assert.Single(EngineRows(Prepare(New EmployeesLastIncreaseReport(ConnStr, SourceEnum.HumanResources)), "MovementView")), MovementView)

        Assert.Equal(New Date?(#1/1/2024#), Row.MovementDate)
        Assert.Equal(New Decimal?(150D), Row.LastIncreaseAmount)
    End Sub

    ' Current vacation balances: for each employee holding a balance, a row per accrued vacation type
    ' with its current balance (zero where he holds none); types not accrued are left out.
    <Fact>
    Public Sub Vacation_current_balances_give_each_accrued_types_balance_of_the_employees_holding_one()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S", "000002:S")
        Add(ConnStr, New VacationType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .VacationTypeCode = "AL", .VacationTypeName = "Annual leave", .Accrued = True},
            New VacationType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .VacationTypeCode = "CL", .VacationTypeName = "Compensation", .Accrued = True},
            New VacationType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .VacationTypeCode = "UL", .VacationTypeName = "Unpaid leave", .Accrued = False},
            New EmployeeVacationBalance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .VacationTypeCode = "AL", .CurrentBalance = 12.5D})

        Dim Rows = EngineRows(Prepare(New VacationCurrentBalancesReport(ConnStr, SourceEnum.HumanResources)), "VacationCurrentBalance").
            Cast(Of Views.BuiltIn.HR.VacationCurrentBalance)().OrderBy(Function(R) R.VacationTypeCode).ToList()

        Assert.Equal({"000001:AL:12.5", "000001:CL:0"}, Rows.Select(Function(R) R.EmployeeNumber & ":" & R.VacationTypeCode & ":" & R.CurrentBalance.ToString("0.#", Globalization.CultureInfo.InvariantCulture)))
    End Sub

    ' Vacation reservations: over the year up to the pay month, the accrued type's opening balance (of
    ' January), days taken and added, the pay month's closing balance and its cost (closing balance x
    ' the day's rate of the basic salary: 30 days a month under cost mode 4).
    <Fact>
    Public Sub Reserved_vacations_by_month_cost_the_pay_months_closing_balance()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Add(ConnStr, Dollar(), New PropertyCurrency With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .CurrencyCode = "USD", .ExchangeRate = 1.0},
            New PayrollSetup With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .MasterCurrencyCode = "USD"},
            New MonthDaysMode With {.ClusterCode = Cluster, .MonthDaysModeCode = "C", .MonthDaysModeName = "Calendar"},
            New MainSetup With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .MonthDaysModeCode = "C", .MonthCutOffDay = 31},
            New VacationType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .VacationTypeCode = "AL", .VacationTypeName = "Annual leave", .Accrued = True, .CostModeCode = "4"},
            Month("01/2024"), Month("02/2024"), Month("03/2024"), Payroll("03/2024", "000001", 3000D),
            Balance("01/2024", 5D, 2D, 1D, 6D), Balance("02/2024", 6D, 2D, 0D, 8D), Balance("03/2024", 8D, 2D, 3D, 7D))
        Dim Report = Prepare(New ReservedVacationsByMonthReport(ConnStr, SourceEnum.Payroll))
        SetPayMonth(Report, "03/2024")

        Dim Rows = EngineRows(Report, "ReservedVacationsByMonthView").Cast(Of ReservedVacationsByMonthView)().ToList()
        Dim Total = Function(Kind As ReservedVacationsByMonthReport.MonthlyPayrollVacationReportLevel2Type) Rows.Single(Function(R) R.RecordTypeLevel1Code = CStr(Kind)).Amount

        Assert.Equal({5D, 4D, 6D, 7D, 700D}, {Total(ReservedVacationsByMonthReport.MonthlyPayrollVacationReportLevel2Type.StartBalance),
                                              Total(ReservedVacationsByMonthReport.MonthlyPayrollVacationReportLevel2Type.Taken),
                                              Total(ReservedVacationsByMonthReport.MonthlyPayrollVacationReportLevel2Type.Added),
                                              Total(ReservedVacationsByMonthReport.MonthlyPayrollVacationReportLevel2Type.EndBalance),
                                              Total(ReservedVacationsByMonthReport.MonthlyPayrollVacationReportLevel2Type.Reserved)})
    End Sub

    ' Custom payslips: a payslip per employee and pay month from the first to the last month chosen,
    ' with the paid vacation days' amount (days x basic salary / the month's payroll days).
    <Fact>
    Public Sub Custom_payslips_are_one_a_pay_month_of_the_chosen_range_with_the_paid_vacation_amount()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Dim March = Payroll("03/2024", "000001", 3000D)
        March.PaidVacationDays = 2D
        Add(ConnStr, Dollar(), Month("01/2024"), Month("02/2024"), Month("03/2024"),
            Payroll("01/2024", "000001", 3000D), Payroll("02/2024", "000001", 3000D), March)
        Dim Report = Prepare(New PaySlipCustomReport(ConnStr, SourceEnum.Payroll))
        SetPayMonthRange(Report, "02/2024", "03/2024")

        Dim Rows = EngineRows(Report, "PayslipView").Cast(Of PayslipView)().OrderBy(Function(R) R.PayMonth).ToList()

        Assert.Equal({"02/2024:0", "03/2024:200"}, Rows.Select(Function(R) R.PayMonth & ":" & R.PaidVacationDaysAmount.ToString("0")))
        Assert.All(Rows, Sub(R) Assert.Equal("Dollar", R.CurrencyName))
    End Sub

    ' Vacation payments: per employee of the pay month, the pay of each used vacation type's days taken
    ' (days x basic salary / payroll days) between the salary and the gross salary.
    <Fact>
    Public Sub Monthly_paid_vacations_pay_the_days_taken_of_each_vacation_type()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Dim March = Payroll("03/2024", "000001", 3000D)
        March.MonthPayrollDays = 30D
        Add(ConnStr, Dollar(), New PropertyCurrency With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .CurrencyCode = "USD", .ExchangeRate = 1.0},
            New PayrollSetup With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .MasterCurrencyCode = "USD"},
            New VacationType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .VacationTypeCode = "AL", .VacationTypeName = "Annual leave", .Used = True},
            Month("03/2024"), March, Balance("03/2024", 10D, 0D, 3D, 7D))
        Dim Report = Prepare(New MonthlyPaidVacationsReport(ConnStr, SourceEnum.Payroll))
        SetPayMonth(Report, "03/2024")

        Dim Rows = EngineRows(Report, "PayrollReportView").Cast(Of PayrollReportView)().ToList()

        Assert.Equal("Annual leave", Rows.Single(Function(R) R.RecordTypeCode = 4).DetailName)
        Assert.Equal(300D, Rows.Single(Function(R) R.RecordTypeCode = 4).Amount)
        Assert.Equal(3000D, Rows.Single(Function(R) R.RecordTypeCode = 1).Amount)
    End Sub

    ' Security lists: the intelligence list gives each reported employee with the property's name and
    ' the names of his occupation and nationality.
    <Fact>
    Public Sub Intelligence_list_gives_each_employee_with_his_occupation_and_nationality_names()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Add(ConnStr, New Occupation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .OccupationCode = "CK", .OccupationName = "Cook"},
            New Country With {.ClusterCode = Cluster, .CountryCode = "JO", .NationalityName = "Jordanian"})
        Change(ConnStr, "000001", Sub(E)
                                      E.OccupationCode = "CK"
                                      E.NationalityCode = "JO"
                                  End Sub)

        Dim Row = DirectCast(Assert.Single(EngineRows(Prepare(New IntellegenceReport(ConnStr, SourceEnum.HumanResources)), "IntellegenceView")), IntellegenceView)

        Assert.Equal({"000001", "Main", "Cook", "Jordanian"}, {Row.EmployeeNumber, Row.PropertyName, Row.OccupationName, Row.NationalityName})
    End Sub

    ' Status change requests: the custom layout's dependant ticket source gives each dependant of the
    ' request with his months per ticket before and after the change.
    <Fact>
    Public Sub Status_change_request_gives_each_dependants_old_and_new_months_per_ticket()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Dim Details = "<StatesChangeRequest><TicketDetails><Ticket><DependantNumber>1</DependantNumber><DependantName>Sara</DependantName>" &
                      "<MonthPerTicketOld>24</MonthPerTicketOld><MonthPerTicketNew>12</MonthPerTicketNew></Ticket></TicketDetails></StatesChangeRequest>"
        Add(ConnStr, New WFRequestType With {.ClusterCode = Cluster, .RequestTypeID = 2, .RequestTypeName = "Status change"},
            New WFRequest With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .RequestID = 1, .RequestTypeID = 2, .EmployeeNumber = "000001",
                                .RequestedByNumber = "000001", .RequestDate = #3/20/2024#, .RequestStateCode = "P", .RequestDetails = Details})
        Dim Report = Prepare(New StatusChangeRequestReport(ConnStr, SourceEnum.WorkFlow))
        Report.FilterCriteiraObj.CommonVeriables.RequestIDList = New List(Of Long) From {1}

        Dim Source = Report.CustomDatasourceList.Single(Function(S) TypeOf S Is Raldano.Daltedex.Business.Reports.CustomReport.DataSource.WFRequest.DependantChangeDetails)
        Dim Row = DirectCast(Assert.Single(DirectCast(Source.DataSource, IEnumerable).Cast(Of Object)()), Views.Custom.Workflow.StatusChange.TicketChangeDetails)

        Assert.Equal({"Sara", "24", "12"}, {Row.DependantName, Row.MonthsPerTicketEntitlementsOld.ToString(), Row.MonthsPerTicketEntitlementsNew.ToString()})
    End Sub

    Private Function Balance(PayMonth As String, Open As Decimal, Added As Decimal, Taken As Decimal, Close As Decimal) As MonthlyPayrollVacation
        Return New MonthlyPayrollVacation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = PayMonth, .EmployeeNumber = "000001", .VacationTypeCode = "AL",
                                                .OpenBalance = Open, .Added = Added, .Taken = Taken, .CloseBalance = Close}
    End Function

    Private Function Movement(ID As Integer, OnDate As Date, Posted As Boolean) As EmployeeMovement
        Return New EmployeeMovement With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .MovementID = ID, .EmployeeNumber = "000001", .MovementDate = OnDate, .Posted = Posted}
    End Function

    Private Function Increase(ID As Integer, Amount As Decimal) As EmployeeMovementIncreas
        Return New EmployeeMovementIncreas With {.ClusterCode = Cluster, .MovementID = ID, .StartDate = #1/1/2023#, .OldBasicSalary = 1000D, .IncreaseAmount = Amount, .NewBasicSalary = 1000D + Amount}
    End Function


    Private Sub SetPayMonthRange(Report As ReportBaseNew, FromMonth As String, ToMonth As String)
        Report.FilterCriteiraObj.DateSelectionList.RemoveAll(Function(D) D.Key = DateSelectionEnum.PayMonthFrom Or D.Key = DateSelectionEnum.PayMonthTo)
        Report.FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonthFrom, FromMonth))
        Report.FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonthTo, ToMonth))
    End Sub

    Private Function Ledger(PayMonth As String, Document As String, Amount As Decimal) As MonthlyPayrollCityLedger
        Return New MonthlyPayrollCityLedger With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = PayMonth, .EmployeeNumber = "000001", .DocumentNumber = Document, .CityLedgerAmount = Amount}
    End Function

    Private Function Month(PayMonth As String) As PayrollMonth
        Dim First = Date.ParseExact(PayMonth, "MM/yyyy", Globalization.CultureInfo.InvariantCulture)
        Return New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = PayMonth, .FirstDate = First, .LastDate = First.AddMonths(1).AddDays(-1), .StartDate = First, .EndDate = First.AddMonths(1).AddDays(-1), .MonthPayrollDays = 30D}
    End Function

    Private Function Payroll(PayMonth As String, Number As String, Salary As Decimal, Optional IncomeTax As Decimal = 0D, Optional Rate As Double = 1.0) As MonthlyPayroll
        Return New MonthlyPayroll With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = PayMonth, .EmployeeNumber = Number, .UnitID = 1, .PayrollUnitID = 1,
                                        .EmployeeTypeCode = "S", .CurrencyCode = "USD", .BasicSalary = Salary, .ActualBasicSalary = Salary, .GrossSalary = Salary, .NetSalary = Salary - IncomeTax,
                                        .SSSalary = Salary, .IncomeTax = IncomeTax, .ExchangeRate = Rate, .Calculated = True, .Terminated = False}
    End Function

    Private Function PaidAllowance(PayMonth As String, Code As String, Amount As Decimal, Optional Number As String = "000001") As Raldano.Daltedex.Entities.MonthlyPayrollAllowance
        Return New Raldano.Daltedex.Entities.MonthlyPayrollAllowance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = PayMonth, .ForMonth = PayMonth, .EmployeeNumber = Number, .AllowanceCode = Code, .TotalAmount = Amount}
    End Function

    Private Function Termination(Number As String, OnDate As Date, PayMonth As String, Reverted As Boolean) As Raldano.Daltedex.Entities.CareerTermination
        Return New Raldano.Daltedex.Entities.CareerTermination With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = Number, .MovementDate = OnDate, .PayMonth = PayMonth, .Reverted = Reverted, .Posted = True}
    End Function

    Private Function Ticket(OnDate As Date, Credit As Boolean, Count As Decimal) As Raldano.Daltedex.Entities.EmployeeTicket
        Return New Raldano.Daltedex.Entities.EmployeeTicket With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .AgeGroupCode = "A", .AdjustmentFlag = "N",
                                                                 .TicketDate = OnDate, .Credit = Credit, .TicketCount = Count, .TicketCost = 0D}
    End Function

    Private Function Vacation(StartDate As Date, Days As Decimal, Credit As Boolean) As EmployeeVacation
        Return New EmployeeVacation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .VacationTypeCode = "AL", .AdjustmentFlag = If(Credit, "C", "N"),
                                          .StartDate = StartDate, .EndDate = StartDate.AddDays(CDbl(Days) - 1), .VacationDays = Days, .Credit = Credit}
    End Function

End Class
