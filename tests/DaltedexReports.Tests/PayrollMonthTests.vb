Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.Reports
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Xunit

''' <summary>
''' The Daltedex pay month reports (reconciliation, income tax, employer shares, overtime, tickets, vacation reservations) run from their own entries on data each test makes, their rows
''' read back from the report engine's stand-in.
''' </summary>
Public Class PayrollMonthTests

    ' Reconciliation: last month + new starters - leavers + salary changes = current month, in basic salary.
    <Fact>
    Public Sub Payroll_reconciliation_splits_the_months_change_into_starters_leavers_and_salary_changes()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S", "000002:S", "000003:S")
        Add(ConnStr,
            New Currency With {.ClusterCode = Cluster, .CurrencyCode = "USD", .CurrencyName = "Dollar", .CurrencyDecimals = 2},
            New PayrollSetup With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .MasterCurrencyCode = "USD"},
            New PropertyCurrency With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .CurrencyCode = "USD"},
            Month("02/2024"), Month("03/2024"),
            Payroll("02/2024", "000001", 1000D), Payroll("02/2024", "000002", 700D),
            Payroll("03/2024", "000001", 1100D), Payroll("03/2024", "000003", 500D))
        Dim Report = Prepare(New MonthlyPayrollReconciliationReport(ConnStr, SourceEnum.Payroll))
        SetPayMonth(Report, "03/2024")

        Dim Engine = Generate(Report)
        Dim Basic = RowsOf(Engine, "MonthlyPayrollReconciliationView").Cast(Of MonthlyPayrollReconciliationView)().
                    Where(Function(R) R.DetailCode = "2").ToDictionary(Function(R) R.GroupCode & ":" & R.EmployeeNumber, Function(R) R.Amount)

        Assert.Equal(1700D, Basic("1:000001") + Basic("1:000002"))
        Assert.Equal(500D, Basic("3:000003"))
        Assert.Equal(700D, Basic("4:000002"))
        Assert.Equal(100D, Basic("2:000001"))
        Assert.Equal(1600D, Basic("5:000001") + Basic("5:000003"))
        ' The cross-tab gives each detail its own column: last month's head count and basic salary apart.
        Dim LastMonth = Engine.RenderedLines.Single(Function(L) L.Item("Row") IsNot Nothing AndAlso L.Item("Row").Contains("Total Last Month"))
        Assert.Equal({"2", "1700"}, {LastMonth.Item("Head Count/Cross_Tab1_Sum1"), LastMonth.Item("Basic Salary/Cross_Tab1_Sum1")})
    End Sub

    ' Employer shares: the pay month's social security shares (record type 1) and deductions (record
    ' type 2) that carry an employer share, with their names; those without one are left out.
    <Fact>
    Public Sub Monthly_employer_shares_list_social_security_and_deduction_employer_shares()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Add(ConnStr, Master())
        Add(ConnStr, Month("03/2024"), Payroll("03/2024", "000001", 1000D, 0D),
            New SSShareType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .ShareTypeCode = 1, .ShareTypeName = "Pension"},
            New MonthlyPayrollSSShareDetail With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .ForMonth = "03/2024", .EmployeeNumber = "000001", .ShareTypeCode = 1, .EmployeeShareAmount = 70D, .EmployerShareAmount = 150D},
            New Deduction With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .DeductionCode = "D1", .DeductionName = "Health fund"},
            New Deduction With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .DeductionCode = "D2", .DeductionName = "Loan"},
            New MonthlyPayrollDeduction With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .ForMonth = "03/2024", .EmployeeNumber = "000001", .DeductionCode = "D1", .DeductionAmount = 20D, .EmployerShareAmount = 50D},
            New MonthlyPayrollDeduction With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .ForMonth = "03/2024", .EmployeeNumber = "000001", .DeductionCode = "D2", .DeductionAmount = 100D, .EmployerShareAmount = 0D})
        Dim Report = Prepare(New MonthlyEmployerSharesReport(ConnStr, SourceEnum.Payroll))
        SetPayMonth(Report, "03/2024")

        Dim Engine = Generate(Report)
        Dim Rows = RowsOf(Engine, "MonthlyEmployerSharesView").Cast(Of MonthlyEmployerSharesView)().ToList()

        Assert.Equal({"1:Pension:150", "2:Health fund:50"}, Rows.Select(Function(R) R.RecordTypeCode & ":" & R.DetailName & ":" & R.Amount.ToString("0")))
        ' The cross-tab gives each share its own column.
        Dim Line = Engine.RenderedLines.Single(Function(L) L.BandName = "Cross_Tab1")
        Assert.Equal({"150", "50"}, {Line.Item("Pension/Cross_Tab1_Sum1"), Line.Item("Health fund/Cross_Tab1_Sum1")})
    End Sub

    ' Overtime: the pay month's overtime records, their hours split into paid and accrued (time off);
    ' other months' records are left out.
    <Fact>
    Public Sub Monthly_overtime_splits_the_months_hours_into_paid_and_accrued()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Add(ConnStr, Month("03/2024"), Payroll("03/2024", "000001", 1000D),
            Overtime("02/2024", #2/20/2024#, 8D, False), Overtime("03/2024", #3/4/2024#, 4D, False), Overtime("03/2024", #3/5/2024#, 2D, True))
        Dim Report = Prepare(New MonthlyOvertimeReport(ConnStr, SourceEnum.Payroll))
        SetPayMonth(Report, "03/2024")

        Dim Rows = EngineRows(Report, "EmployeeOvertimeView").Cast(Of EmployeeOvertimeView)().ToList()

        Assert.Equal(2, Rows.Count)
        Assert.Equal(4D, Rows.Sum(Function(R) R.PaidHours))
        Assert.Equal(2D, Rows.Sum(Function(R) R.AccruedHours))
    End Sub

    ' EOM ticket cost: the month's closing ticket balance of each age group costs the ticket price of the
    ' employee's sector and class for that age group.
    <Fact>
    Public Sub EOM_ticket_cost_prices_the_closing_balance_at_the_employees_sector_and_class()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Add(ConnStr, Month("03/2024"), Payroll("03/2024", "000001", 1000D),
            New TicketSector With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .SectorCode = "EU", .SectorName = "Europe"},
            New TicketClass With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .ClassCode = "Y", .ClassName = "Economy"},
            New AgeGroup With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .AgeGroupCode = "A", .AgeGroupName = "Adult", .AgeLimit = 99D},
            New TicketCost With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .SectorCode = "EU", .ClassCode = "Y", .AgeGroupCode = "A", .Cost = 400D},
            New TicketCost With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .SectorCode = "EU", .ClassCode = "J", .AgeGroupCode = "A", .Cost = 900D},
            New MonthlyPayrollTicket With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = "000001", .AgeGroupCode = "A",
                                           .OpenBalance = 1D, .Added = 0.5D, .Taken = 0D, .Adjustment = 0D, .CloseBalance = 1.5D})
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            Dim Employee = Cxt.Set(Of Employee)().Single(Function(E) E.EmployeeNumber = "000001")
            Employee.TicketSectorCode = "EU" : Employee.TicketClassCode = "Y"
            Cxt.SaveChanges()
        End Using
        Dim Report = Prepare(New EOMTicketCostReport(ConnStr, SourceEnum.Payroll))
        SetPayMonth(Report, "03/2024")

        Dim Row = DirectCast(Assert.Single(EngineRows(Report, "EOMTicketCostView")), EOMTicketCostView)

        Assert.Equal("Adult", Row.AgeGroupName)
        Assert.Equal(New Decimal?(600D), Row.TicketAmount)
    End Sub

    ' Vacation reservations of an employee paid in euros: the reserved cost is in the master currency, the
    ' day's rate taken from the salary converted at the month's rate (3000 EUR x 2 / 30 days = 200 USD).
    <Fact>
    Public Sub Reserved_vacations_cost_a_salary_paid_in_another_currency_in_the_master_currency()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Dim March = Payroll("03/2024", "000001", 3000D)
        March.CurrencyCode = "EUR"
        Add(ConnStr, VacationCostSetup("4"))
        Add(ConnStr, New Currency With {.ClusterCode = Cluster, .CurrencyCode = "EUR", .CurrencyName = "Euro", .CurrencyDecimals = 2},
            New PropertyCurrency With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .CurrencyCode = "EUR", .ExchangeRate = 2.0},
            New MonthlyExchangeRate With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .CurrencyCode = "EUR", .ExchangeRate = 2.0},
            March, ClosingBalance(7D))

        Assert.Equal(1400D, ReservedCost(ConnStr))
    End Sub

    ' Vacation reservations under cost mode 3 (daily wage): the day's rate is the salary over the
    ' employee's entitlement days as stored, 22.5 here (4500 / 22.5 = 200 a day).
    <Fact>
    Public Sub Reserved_vacations_rate_a_day_on_the_fractional_entitlement_days()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        Add(ConnStr, VacationCostSetup("3"))
        Add(ConnStr, New EmployeeVacationEntitlement With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .VacationTypeCode = "AL", .EntitlementDays = 22.5D},
            Payroll("03/2024", "000001", 4500D), ClosingBalance(7D))

        Assert.Equal(1400D, ReservedCost(ConnStr))
    End Sub

    ''' <summary>The dollar as master currency, the month days mode, the accrued type AL of the cost mode given and March 2024.</summary>
    Private Function VacationCostSetup(CostMode As String) As Object()
        Return {Dollar(), New PropertyCurrency With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .CurrencyCode = "USD", .ExchangeRate = 1.0},
                New PayrollSetup With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .MasterCurrencyCode = "USD"},
                New MonthDaysMode With {.ClusterCode = Cluster, .MonthDaysModeCode = "C", .MonthDaysModeName = "Calendar"},
                New MainSetup With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .MonthDaysModeCode = "C", .MonthCutOffDay = 31},
                New VacationType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .VacationTypeCode = "AL", .VacationTypeName = "Annual leave", .Accrued = True, .CostModeCode = CostMode},
                Month("03/2024")}
    End Function

    Private Function ClosingBalance(Close As Decimal) As MonthlyPayrollVacation
        Return New MonthlyPayrollVacation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = "000001", .VacationTypeCode = "AL",
                                                .OpenBalance = Close, .Added = 0D, .Taken = 0D, .CloseBalance = Close}
    End Function

    ''' <summary>The reserved cost the reservations report gives for March 2024.</summary>
    Private Function ReservedCost(ConnStr As String) As Decimal
        Dim Report = Prepare(New ReservedVacationsByMonthReport(ConnStr, SourceEnum.Payroll))
        SetPayMonth(Report, "03/2024")
        Return EngineRows(Report, "ReservedVacationsByMonthView").Cast(Of ReservedVacationsByMonthView)().
            Single(Function(R) R.RecordTypeLevel1Code = CStr(ReservedVacationsByMonthReport.MonthlyPayrollVacationReportLevel2Type.Reserved)).Amount
    End Function

    Private Function Overtime(PayMonth As String, OTDate As Date, Hours As Decimal, Accrued As Boolean) As Overtime
        Return New Overtime With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .PayMonth = PayMonth, .OTDate = OTDate,
                                  .DocumentNumber = OTDate.ToString("MMdd"), .OTTypeCode = "N", .PayRate = 10D, .OTHours = Hours, .OTAmount = Hours * 10D, .Accrued = Accrued}
    End Function


    Private Function Payroll(PayMonth As String, Number As String, BasicSalary As Decimal, Optional IncomeTax As Decimal = 0D) As MonthlyPayroll
        Return New MonthlyPayroll With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = PayMonth, .EmployeeNumber = Number, .UnitID = 1, .PayrollUnitID = 1,
                                        .EmployeeTypeCode = "S", .CurrencyCode = "USD", .BasicSalary = BasicSalary, .IncomeTax = IncomeTax, .ExchangeRate = 1.0, .Calculated = True}
    End Function

End Class
