Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Business.Reports
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Xunit

''' <summary>
''' The Bayan reports generated (GenerateReport) and rendered by the report engine's stand-in on data each
''' test makes, their rows and totals read back from the report it returns; then the rules they rest on.
''' </summary>
Public Class ReportTests

    ''' <summary>
    ''' Each test builds its own database from a fresh connection string, seeds employees, adds the
    ''' setup and payroll rows it needs, prepares one report, sets the filter choices the report
    ''' reads, and then renders it or reads its data sources back. Payroll builds the monthly
    ''' payroll row most tests share: unit 1, employee type "S", gross equal to basic, income tax a
    ''' tenth of basic, an exchange rate of 1, and net pay 0 unless given. The hand-worked numbers
    ''' in the assertions therefore follow from these fixed ratios. For example, a basic of 1000
    ''' always gives an income tax of 100.
    ''' </summary>
    Private Shared Function Payroll(Number As String, Month As String, Currency As String, Basic As Decimal, Optional Net As Decimal = 0D) As MonthlyPayroll
        ' Income tax is derived here rather than passed in, so a basic of 2000 gives 200 and a
        ' basic of 3000 gives 300; changing this ratio changes every total that the AR tests
        ' assert.
        Return New MonthlyPayroll With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = Month, .EmployeeNumber = Number, .UnitID = 1,
                                        .EmployeeTypeCode = "S", .CurrencyCode = Currency, .BasicSalary = Basic, .GrossSalary = Basic, .NetSalary = Net,
                                        .IncomeTax = Basic / 10D, .ExchangeRate = 1.0}
    End Function

    ' Payroll: the bank payroll list gives one row per transfer, with its bank and branch, ordered by
    ' currency, bank, branch and employee.
    <Fact>
    Public Sub Bank_payroll_list_gives_each_transfer_with_its_bank_and_branch()
        ' A new connection string per test keeps each test's rows apart from the others.
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002")
        ' The transfers are crossed against employee order: 000002 is paid through bank B1 and
        ' 000001 through B2. The expected order can therefore only come from sorting by bank
        ' before employee.
        Add(ConnStr,
            New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .FirstDate = #3/1/2024#, .LastDate = #3/31/2024#, .StartDate = #3/1/2024#, .EndDate = #3/31/2024#},
            New Bank With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .BankCode = "B1", .BankName = "First Bank"},
            New Bank With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .BankCode = "B2", .BankName = "Second Bank"},
            New BankBranch With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .BankBranchCode = "B1-01", .BankCode = "B1", .BankBranchName = "Downtown"},
            New BankBranch With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .BankBranchCode = "B2-01", .BankCode = "B2", .BankBranchName = "Airport"},
            Payroll("000001", "03/2024", "USD", 1000D, 900D), Payroll("000002", "03/2024", "USD", 2000D, 1800D),
            New MonthlyPayrollBankTransfer With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = "000002", .TransferID = 1,
                                                 .BankBranchCode = "B1-01", .BankAccountNumber = "ACC-2", .TransferAmount = 1800D},
            New MonthlyPayrollBankTransfer With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = "000001", .TransferID = 1,
                                                 .BankBranchCode = "B2-01", .BankAccountNumber = "ACC-1", .TransferAmount = 900D})
        ' SourceEnum.None is the source passed to every report here except the payslip, which is
        ' built for the portal.
        Dim Report = Prepare(New BankPayrollListReport(ConnStr, SourceEnum.None))
        ' Without a pay month, the AR1 test below shows that a report of this kind throws instead
        ' of returning rows.
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        Dim Rows = RenderedRows(Of Raldano.Bayan.Business.Reports.Views.BuiltIn.Payroll.BankPayrollList)(Report, "BankPayrollList")

        ' Both payrolls are in USD, so the currency sort cannot separate them and the bank code
        ' decides the order: B1 first, although its employee number is the higher one.
        Assert.Equal({"B1|B1-01|000002|1800", "B2|B2-01|000001|900"},
                     Rows.Select(Function(R) R.BankCode & "|" & R.BankBranchCode & "|" & R.EmployeeNumber & "|" & R.TransferAmount.ToString("0")).ToArray())
        ' The transfers carry only a branch code, so the bank names must come through the branch's
        ' BankCode: B1-01 gives First Bank and B2-01 gives Second Bank.
        Assert.Equal({"First Bank", "Second Bank"}, Rows.Select(Function(R) R.BankName).ToArray())
    End Sub

    ' Income tax statements: AR1 sums each employee's payrolls of the year to the pay month.
    <Fact>
    Public Sub AR1_sums_the_years_salaries_and_income_tax_per_employee()
        ' One March payroll of 1000 is the whole year to date, so each yearly total equals that
        ' one month.
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Add(ConnStr,
            New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .FirstDate = #3/1/2024#, .LastDate = #3/31/2024#, .StartDate = #3/1/2024#, .EndDate = #3/31/2024#},
            Payroll("000001", "03/2024", "USD", 1000D))
        Dim Report = Prepare(New AR1Report(ConnStr, SourceEnum.None))
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        ' Assert.Single also fails if the report splits the employee into more than one row.
        Dim Row = Assert.Single(RenderedRows(Of AR1View)(Report, "AR1View"))

        Assert.Equal("000001", Row.EmployeeNumber)
        Assert.Equal(1000D, Row.EmployeeTotalBasicSalary)
        ' This comes from Payroll's tenth: 1000 / 10 = 100.
        Assert.Equal(100D, Row.EmployeeTotalIncomeTax)
        ' One pay month found in the year gives a month count of 1.
        Assert.Equal(1, Row.EmployeeTotalMonth)
    End Sub

    ' A filter the report refuses (AR1 with no pay month chosen) answers with the report's own exception.
    <Fact>
    Public Sub AR1_without_a_pay_month_is_refused_with_a_report_exception()
        ' No date is set before generating, so the pay month the report needs is left empty.
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Dim Report = Prepare(New AR1Report(ConnStr, SourceEnum.None))

        ' The failure must be the report's own exception type, not a general one raised further
        ' down.
        Assert.Throws(Of Raldano.Bayan.Entities.Extensions.ReportException)(Function() Report.GenerateReport())
    End Sub

    ' Cross-tab: the deductions of the pay month laid in the report's cross-tab, a row an employee, its
    ' rows in each employee's currency, totalling per currency.
    <Fact>
    Public Sub Deductions_cross_tab_totals_per_currency()
        Dim ConnStr = NewConnectionString()
        ' Each seeded number carries a currency after the colon, matching the currency of that
        ' employee's payroll row below.
        Seed(ConnStr, "000001:USD", "000002:USD", "000003:EUR")
        Add(ConnStr,
            New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .FirstDate = #3/1/2024#, .LastDate = #3/31/2024#, .StartDate = #3/1/2024#, .EndDate = #3/31/2024#},
            New Currency With {.ClusterCode = Cluster, .CurrencyCode = "EUR", .CurrencyName = "Euro", .CurrencyDecimals = 2},
            New Deduction With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .DeductionCode = "LN", .DeductionName = "Loan"},
            Payroll("000001", "03/2024", "USD", 1000D), Payroll("000002", "03/2024", "USD", 1000D), Payroll("000003", "03/2024", "EUR", 1000D))
        ' The deductions are 50 and 20 in USD and 7 in EUR, which gives the per-currency totals
        ' USD 70 and EUR 7.
        For Each D In {Tuple.Create("000001", 50D), Tuple.Create("000002", 20D), Tuple.Create("000003", 7D)}
            Add(ConnStr, New MonthlyPayrollDeduction With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = D.Item1,
                                                           .DeductionCode = "LN", .ForMonth = "03/2024", .TotalAmount = D.Item2})
        Next
        Dim Report = Prepare(New MonthlyDeductionsReport(ConnStr, SourceEnum.None))
        ' Only active employees are asked for; all three seeded employees are expected in the
        ' cross-tab.
        ChooseOther(Report, EmployeeStatus.ActiveEmployees)
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        Dim Result = Rendered(Report)

        ' A cross-tab line's Row value is a slash-separated path with a trailing slash. Trimming
        ' that slash and taking the last segment leaves the employee number. The column is named
        ' after the deduction ("Loan") plus the cross-tab's sum cell.
        Assert.Equal("000001:50 000002:20 000003:7", String.Join(" ", Result.RenderedLines.Where(Function(L) L.BandName = "Cross_Tab1").
                     Select(Function(L) L.Item("Row").TrimEnd("/"c).Split("/"c).Last() & ":" & L.Item("Loan/Cross_Tab1_Sum1"))))
        ' The totals are checked on the registered rows behind the cross-tab, grouped by currency
        ' in the order they come back.
        Assert.Equal("USD:70 EUR:7", String.Join(" ", Result.GetRegisteredData("PayrollReportView").Cast(Of PayrollReportView)().
                     GroupBy(Function(R) R.CurrencyCode).Select(Function(G) G.Key & ":" & G.Sum(Function(R) R.Amount).ToString("0"))))
    End Sub

    ' Attendance: the monthly subtractive hours sum each employee's late, skipped and early hours of
    ' the sheet; the actual total leaves out the hours already deducted.
    <Fact>
    Public Sub Monthly_subtractive_hours_total_each_employees_sheet()
        ' Only the first two days carry subtractive hours; the third is an eight-hour day with
        ' none.
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Add(ConnStr,
            New TKDailySheet With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .TKDate = #3/4/2024#, .LateArrivalHours = 1D, .DeductedHours = 1D},
            New TKDailySheet With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .TKDate = #3/5/2024#, .SkipHours = 0.5D, .EarlyDepartureHours = 2D},
            New TKDailySheet With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .TKDate = #3/6/2024#, .TKHours = 8D})
        Dim Report = Prepare(New MonthlySubtractiveHoursReport(ConnStr, SourceEnum.None))
        ChooseOther(Report, EmployeeStatus.ActiveEmployees)
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")
        ' The period dates are set alongside the pay month; this report reads both.
        SetDate(Report, DateSelectionEnum.FromDate, #3/1/2024#)
        SetDate(Report, DateSelectionEnum.ToDate, #3/31/2024#)

        Dim Result = Rendered(Report)
        ' The single summary row is found by casting to Object first and then converting it to the
        ' view type.
        Dim Total = DirectCast(Assert.Single(Result.GetRegisteredData("MonthlySubtractiveHoursView").Cast(Of Object)()), MonthlySubtractiveHoursView)

        ' The plain 8-hour day adds no detail, so only the two days with subtractive hours are
        ' listed.
        Assert.Equal(2, Result.GetRegisteredData("MonthlySubtractiveHoursDetailsView").Cast(Of Object)().Count())
        ' 1 late + 0.5 skipped + 2 early = 3.5 hours.
        Assert.Equal(3.5D, Total.TotalSubtractiveHours)
        ' The 1 hour already deducted on the first day comes off the total: 3.5 − 1 = 2.5.
        Assert.Equal(2.5D, Total.ActualTotalSubtractiveHours)
    End Sub

    ' Vacations: the statement runs each employee's balance through credits and debits in date order.
    <Fact>
    Public Sub Vacation_statement_carries_the_running_balance()
        ' The credit flag makes the first entry add to the balance; the second entry, without it,
        ' subtracts.
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Add(ConnStr,
            New VacationType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .VacationTypeCode = "AL", .VacationTypeName = "Annual leave"},
            New EmployeeVacation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .VacationTypeCode = "AL", .AdjustmentFlag = "C",
                                       .StartDate = #1/1/2024#, .VacationDays = 14D, .Credit = True},
            New EmployeeVacation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .VacationTypeCode = "AL", .AdjustmentFlag = "N",
                                       .StartDate = #2/10/2024#, .EndDate = #2/14/2024#, .VacationDays = 5D})
        Dim Report = Prepare(New VacationStatementReport(ConnStr, SourceEnum.None))
        SetDate(Report, DateSelectionEnum.FromDate, #1/1/2024#)
        ' The period covers the whole year, so both entries fall inside it.
        SetDate(Report, DateSelectionEnum.ToDate, #12/31/2024#)

        Dim Rows = RenderedRows(Of VacationStatementView)(Report, "VacationStatementView")

        ' The balance starts at 0, the credit of 14 days raises it to 14, and the 5 days taken in
        ' February bring it to 9. Each row starts from the previous row's balance.
        Assert.Equal({"0>14", "14>9"}, Rows.Select(Function(R) R.BalanceBefore.Value.ToString("0") & ">" & R.BalanceAfter.Value.ToString("0")).ToArray())
    End Sub

    ' Filter rule: a payroll report filters each pay month's payroll by that month's employee type, so a
    ' month paid under a type the user may not view is left out.
    <Fact>
    Public Sub Payroll_reports_filter_by_the_months_own_employee_type()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002")
        ' Only this payroll row gets type "M"; the seeded employee record itself is left
        ' unchanged.
        Dim Hidden = Payroll("000002", "03/2024", "USD", 2000D)
        Hidden.EmployeeTypeCode = "M"
        Add(ConnStr,
            New EmployeeType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeTypeCode = "M", .EmployeeTypeName = "Management"},
            Payroll("000001", "03/2024", "USD", 1000D), Hidden)
        Dim Report = Prepare(New AR1Report(ConnStr, SourceEnum.None))
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        ' Only 000001 is expected, so the type written on 000002's March payroll removes that
        ' employee.
        Assert.Equal("000001", Assert.Single(RenderedRows(Of AR1View)(Report, "AR1View")).EmployeeNumber)
    End Sub

    ' Payslip: an employee's payslip carries the payroll's totals and bank, with its allowance and deduction lines.
    <Fact>
    Public Sub Payslip_gives_the_payroll_with_its_allowance_and_deduction()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Add(ConnStr,
            New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .FirstDate = #3/1/2024#, .LastDate = #3/31/2024#, .StartDate = #3/1/2024#, .EndDate = #3/31/2024#, .MonthPayrollDays = 30D},
            New Bank With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .BankCode = "B1", .BankName = "First Bank"},
            New BankBranch With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .BankBranchCode = "B1-01", .BankCode = "B1", .BankBranchName = "Downtown"},
            New Allowance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .AllowanceCode = "HOU", .AllowanceName = "Housing"},
            New Deduction With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .DeductionCode = "LON", .DeductionName = "Loan"},
            Payroll("000001", "03/2024", "USD", 1000D, 1150D),
            New Raldano.Bayan.Entities.MonthlyPayrollAllowance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = "000001", .ForMonth = "03/2024", .AllowanceCode = "HOU", .AllowanceAmount = 200D, .TotalAmount = 200D},
            New MonthlyPayrollDeduction With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = "000001", .ForMonth = "03/2024", .DeductionCode = "LON", .DeductionAmount = 50D, .TotalAmount = 50D, .DeductionDays = 1D},
            New MonthlyPayrollBankTransfer With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = "000001", .TransferID = 1,
                                                 .BankBranchCode = "B1-01", .BankAccountNumber = "ACC-1", .TransferAmount = 1150D})
        ' Built with the portal source, unlike every other report in this file.
        Dim Report = Prepare(New PayslipReport(ConnStr, SourceEnum.Portal))
        ' From and to are the same month, so the report covers exactly one payslip.
        SetDate(Report, DateSelectionEnum.PayMonthFrom, "03/2024")
        SetDate(Report, DateSelectionEnum.PayMonthTo, "03/2024")

        Dim Result = Rendered(Report)
        ' The payslip's header, allowances and deductions are registered as three separate data
        ' sets.
        Dim Slip = Assert.Single(Result.GetRegisteredData("Payslip").Cast(Of Raldano.Bayan.Business.Reports.Views.BuiltIn.Payroll.Payslip.Payslip)())
        Dim Line = Assert.Single(Result.GetRegisteredData("Allowance").Cast(Of Raldano.Bayan.Business.Reports.Views.BuiltIn.Payroll.Payslip.Allowance)())
        Dim Cut = Assert.Single(Result.GetRegisteredData("Deduction").Cast(Of Raldano.Bayan.Business.Reports.Views.BuiltIn.Payroll.Payslip.Deduction)())

        ' Net pay is given as 1150 = 1000 basic + 200 housing − 50 loan, and the transfer of the
        ' same amount supplies the account and the branch name.
        Assert.Equal("000001|1000|1150|ACC-1|Downtown", Slip.EmployeeNumber & "|" & Slip.BasicSalary.ToString("0") & "|" & Slip.NetSalary.ToString("0") & "|" & Slip.BankAccountNumber & "|" & Slip.BankBranchName)
        Assert.Equal("HOU|Housing|200", Line.AllowanceCode & "|" & Line.AllowanceName & "|" & Line.TotalAmount.ToString("0"))
        ' Count is taken from the deduction's DeductionDays, which is 1 here, and the name comes
        ' from the Deduction row "LON".
        Assert.Equal("Loan|50|1", Cut.DeductionName & "|" & Cut.DeductionValue.ToString("0") & "|" & Cut.Count.ToString("0"))
    End Sub

    ' Attendance: the attendance sheet gives one row per timekeeping day of the period, in employee and date order.
    <Fact>
    Public Sub Attendance_sheet_gives_each_day_of_the_period()
        ' The rows are added out of order, and one is dated in April, to test both the sort and
        ' the period.
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002")
        Add(ConnStr,
            New TKDailySheet With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000002", .TKDate = #3/4/2024#, .TKHours = 8D},
            New TKDailySheet With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .TKDate = #3/5/2024#, .TKHours = 6D},
            New TKDailySheet With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .TKDate = #3/4/2024#, .TKHours = 7D},
            New TKDailySheet With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .TKDate = #4/2/2024#, .TKHours = 8D})
        Dim Report = Prepare(New AttendanceSheetReport(ConnStr, SourceEnum.None))
        ChooseOther(Report, EmployeeStatus.ActiveEmployees)
        ChooseOther(Report, AttendanceSheetMode.Attendance)
        ChooseOther(Report, CellOption.OneCell)
        ' The month is set through SetMonth rather than SetDate for this report.
        SetMonth(Report, "03/2024")

        Dim Rows = RenderedRows(Of AttendanceSheetView)(Report, "AttendanceSheetView")

        ' The April row falls outside March and is left out. The rest are ordered by employee,
        ' then by day, with TKDay as the day of the month.
        Assert.Equal({"000001|4|7", "000001|5|6", "000002|4|8"}, Rows.Select(Function(R) R.EmployeeNumber & "|" & R.TKDay & "|" & R.TKHours.ToString("0")).ToArray())
    End Sub

    ' HR statistics: the head count by month counts, per pay month of the chosen year, the employees paid.
    <Fact>
    Public Sub Head_count_by_month_counts_the_employees_paid_each_month()
        ' One payroll row is in April 2023, outside the chosen year.
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002")
        Add(ConnStr, Payroll("000001", "03/2024", "USD", 1000D), Payroll("000002", "03/2024", "USD", 1000D), Payroll("000001", "04/2024", "USD", 1000D),
            Payroll("000002", "04/2023", "USD", 1000D))
        Dim Report = Prepare(New HeadCountByMonthReport(ConnStr, SourceEnum.None))
        ' The year is chosen as a single option by name, not as a date.
        ChooseSingle(Report, "Year", "2024")

        Dim Rows = RenderedRows(Of HeadCountByMonthView)(Report, "HeadCountByMonthView")

        ' March has two employees paid and April one; the 2023 row counts for no month.
        Assert.Equal({"03|2", "04|1"}, Rows.Select(Function(R) R.MonthNumber & "|" & R.EmployeeCount).ToArray())
    End Sub

    ' Social security: the monthly subscription counts this month's members against the previous month's,
    ' with the social security salaries of those added.
    <Fact>
    Public Sub SS_monthly_subscription_counts_members_added_since_the_previous_month()
        ' Three employees are seeded, and only the first two are made social security members
        ' below.
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002", "000003")
        Using Cxt As New Raldano.Bayan.EntityFramework.BayanEntities(ConnStr)
            ' Employee 000003 keeps SSMember false, although March pays that employee the largest
            ' salary.
            For Each E In Cxt.Set(Of Employee)().Where(Function(X) X.EmployeeNumber <> "000003") : E.SSMember = True : Next
            Cxt.SaveChanges()
        End Using
        Dim Rows As New List(Of Object) From {
            New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "02/2024", .FirstDate = #2/1/2024#, .LastDate = #2/29/2024#, .StartDate = #2/1/2024#, .EndDate = #2/29/2024#},
            New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .FirstDate = #3/1/2024#, .LastDate = #3/31/2024#, .StartDate = #3/1/2024#, .EndDate = #3/31/2024#}}
        ' In February only 000001 is paid; in March all three are paid.
        For Each P In {Payroll("000001", "02/2024", "USD", 1000D), Payroll("000001", "03/2024", "USD", 1000D), Payroll("000002", "03/2024", "USD", 2000D), Payroll("000003", "03/2024", "USD", 3000D)}
            ' The social security salary is set equal to basic so the amounts below can be traced:
            ' 1000, 2000 and 3000.
            P.SSSalary = P.BasicSalary
            Rows.Add(P)
        Next
        Add(ConnStr, Rows.ToArray())
        Dim Report = Prepare(New SocialSecurityMonthlySubscriptionReport(ConnStr, SourceEnum.None))
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        ' The report reads the previous month, February, on its own.
        Dim Row = Assert.Single(RenderedRows(Of SSMonthlySubscriptionView)(Report, "SSMonthlySubscriptionView"))

        ' Members paid in March are 000001 and 000002, so the count is 2 and the balance is 1000 +
        ' 2000 = 3000; non-member 000003 adds nothing. Against February's one member (balance
        ' 1000), one member is added with 2000 and none is removed.
        Assert.Equal("02/2024|2|1|0|1000|3000|2000", Row.PrevPayMonth & "|" & Row.CurrentEmpCount & "|" & Row.AddedEmpCount & "|" & Row.RemovedEmpCount & "|" &
                     Row.PrevBalanceAmount.ToString("0") & "|" & Row.CurrentBalanceAmount.ToString("0") & "|" & Row.AddedSSBalances.ToString("0"))
    End Sub

    ' Workflow: the ticket request report gives each ticket request of the filter's employees, read from its details.
    <Fact>
    Public Sub Ticket_request_report_gives_each_ticket_request_with_its_details()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        ' The ticket details are stored as the XML that GetXML gives, and the report reads its
        ' columns back from it. Infant tickets are never set and are expected as 0.
        Dim Details = New Raldano.Bayan.Entities.Extensions.WFRequests.TicketsRequest With {.Description = "Home leave", .AdultTickets = 2D, .ChildTickets = 1D}.GetXML()
        ' The second request is a loan request with other details, so the report's single row
        ' shows it reads only ticket requests.
        Add(ConnStr,
            New WFRequest With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .RequestID = 7, .RequestTypeID = Raldano.Bayan.Entities.Extensions.Constants.RequestTypesEnum.TicketRequest, .RequestDate = #3/2/2024#,
                                .EmployeeNumber = "000001", .RequestedByNumber = "000001", .RequestStateCode = "A", .RequestDetails = Details},
            New WFRequest With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .RequestID = 8, .RequestTypeID = Raldano.Bayan.Entities.Extensions.Constants.RequestTypesEnum.LoanRequest, .RequestDate = #3/3/2024#,
                                .EmployeeNumber = "000001", .RequestedByNumber = "000001", .RequestStateCode = "A", .RequestDetails = "<x/>"})
        ' No filter choice is set, yet the report still returns the employee's request.
        Dim Report = Prepare(New TicketRequest(ConnStr, SourceEnum.None))

        Dim Row = Assert.Single(RenderedRows(Of Raldano.Bayan.Business.Reports.Views.BuiltIn.Workflow.Ticket.TicketRequest)(Report, "TicketRequest"))

        Assert.Equal("7|000001|Home leave|2|1|0", Row.RequestID & "|" & Row.EmployeeNumber & "|" & Row.Description & "|" & Row.AdultTicketCount.ToString("0") & "|" & Row.ChildTicketCount.ToString("0") & "|" & Row.InfantTicketCount.ToString("0"))
    End Sub

    ' Workflow: the custom request report offers custom reports one details row per request chosen,
    ' its custom fields beside the request's keys.
    <Fact>
    Public Sub Custom_request_details_give_each_requests_fields()
        ' Two requests from two employees, each with one custom field that holds a different
        ' value.
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002")
        Dim Requests As New List(Of Object)
        For Each R In {Tuple.Create(7L, "000001", "Visa"), Tuple.Create(8L, "000002", "Move")}
            ' The field is built with the ID "F1" and the label "Reason"; the details row exposes
            ' it under the name "Reason".
            Dim Details = New Raldano.Bayan.Entities.Extensions.WFRequests.CustomeRequest("100")
            Details.CustomFields.Add(New Raldano.Bayan.Entities.Extensions.WFRequests.CustomField("F1", "TextBox", "Reason", R.Item3, False, "General", 1))
            Requests.Add(New WFRequest With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .RequestID = R.Item1, .RequestTypeID = Raldano.Bayan.Entities.Extensions.Constants.RequestTypesEnum.CustomRequest,
                                             .RequestDate = #3/2/2024#, .EmployeeNumber = R.Item2, .RequestedByNumber = R.Item2, .RequestStateCode = "A", .RequestDetails = Details.GetXML()})
        Next
        ' Every request row is added in one call.
        Add(ConnStr, Requests.ToArray())
        Dim Report = Prepare(New CustomRequestReport(ConnStr, SourceEnum.None))
        ' The requests are chosen by ID through the filter's common variables rather than by date.
        Report.FilterCriteiraObj.CommonVeriables.RequestIDList = New List(Of Long) From {7, 8}

        ' The details are read straight from the data source the report offers custom reports,
        ' without rendering.
        Dim Source = Report.CustomDatasourceList.Single(Function(S) S.DataSourceName = "CustomRequestDetails")
        ' The rows are enumerated as Object, so their columns are read by property name.
        Dim Rows = DirectCast(Source.DataSource, IEnumerable).Cast(Of Object)()

        ' Each row is read by reflection, and the joined lines are sorted, so the order the source
        ' returns them in does not matter.
        Assert.Equal("7|000001|Visa 8|000002|Move", String.Join(" ", Rows.Select(Function(R) R.GetType().GetProperty("RequestID").GetValue(R) & "|" &
                     R.GetType().GetProperty("EmployeeNumber").GetValue(R) & "|" & R.GetType().GetProperty("Reason").GetValue(R)).OrderBy(Function(L) L)))
    End Sub

End Class
