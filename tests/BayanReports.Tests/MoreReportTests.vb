Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Business.Reports
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Xunit

''' <summary>
''' More Bayan report families generated and rendered on data each test makes (AR3, menu rights,
''' vacation consumption, end of month vacation cost), their rows read back from the report engine's
''' stand-in; then the rules they rest on.
''' </summary>
Public Class MoreReportTests

    ' Income tax statements: AR3 sums each employee's payrolls and deductions of the year over the
    ' months from and to, and formats amounts with the decimals of the property's currency.
    <Fact>
    Public Sub AR3_sums_the_years_payrolls_and_deductions_in_the_propertys_currency_format()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Add(ConnStr,
            PayMonthRow("03/2024"),
            New Currency With {.ClusterCode = Cluster, .CurrencyCode = "JOD", .CurrencyName = "Dinar", .CurrencyDecimals = 3},
            New Country With {.ClusterCode = Cluster, .CountryCode = "JO", .CountryName = "Jordan", .NationalityName = "Jordanian", .LocalCurrencyCode = "JOD"},
            New Deduction With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .DeductionCode = "SSD", .DeductionName = "Social security"},
            New Deduction With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .DeductionCode = "ADV", .DeductionName = "Advance"},
            PayrollRow("000001", "12/2023", "JOD", 900D), PayrollRow("000001", "01/2024", "JOD", 1000D), PayrollRow("000001", "03/2024", "JOD", 1000D),
            DeductionRow("000001", "01/2024", "SSD", 30D), DeductionRow("000001", "01/2024", "ADV", 100D), DeductionRow("000001", "03/2024", "ADV", 50D))
        Using Cxt As New Raldano.Bayan.EntityFramework.BayanEntities(ConnStr)
            Cxt.Set(Of [Property])().Single().CountryCode = "JO"
            Cxt.SaveChanges()
        End Using
        Dim Report = Prepare(New AR3Report(ConnStr, SourceEnum.None))
        SetDate(Report, DateSelectionEnum.PayMonthFrom, "01/2024")
        SetDate(Report, DateSelectionEnum.PayMonthTo, "03/2024")

        Dim Row = Assert.Single(RenderedRows(Of Raldano.Bayan.Business.Reports.Views.BuiltIn.Payroll.AR3)(Report, "AR3"))

        Assert.Equal("2024|2000|200|2|30|150|#,##0.000", Row.Year & "|" & Row.EmployeeTotalBasicSalary & "|" & Row.EmployeeTotalIncomeTax & "|" & Row.EmployeeTotalMonth & "|" &
                     Row.EmployeeSocialSecurityDeduction & "|" & Row.EmployeeAdvanceDeduction & "|" & Row.LocalCurrencyFormat)
    End Sub

    ' Income tax statements: AR3's total deductions sum every deduction of the employee's year,
    ' in the report's rows as in the AR3 source it offers custom reports.
    <Fact>
    Public Sub AR3_gives_the_years_total_deductions()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Add(ConnStr,
            PayMonthRow("03/2024"),
            New Deduction With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .DeductionCode = "SSD", .DeductionName = "Social security"},
            New Deduction With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .DeductionCode = "ADV", .DeductionName = "Advance"},
            PayrollRow("000001", "01/2024", "USD", 1000D), PayrollRow("000001", "03/2024", "USD", 1000D),
            DeductionRow("000001", "01/2024", "SSD", 30D), DeductionRow("000001", "01/2024", "ADV", 100D), DeductionRow("000001", "03/2024", "ADV", 50D))
        Dim Report = Prepare(New AR3Report(ConnStr, SourceEnum.None))
        SetDate(Report, DateSelectionEnum.PayMonthFrom, "01/2024")
        SetDate(Report, DateSelectionEnum.PayMonthTo, "03/2024")

        Dim Row = Assert.Single(RenderedRows(Of Raldano.Bayan.Business.Reports.Views.BuiltIn.Payroll.AR3)(Report, "AR3"))
        Dim Source = Report.CustomDatasourceList.Single(Function(S) S.DataSourceName = "AR3")
        Dim CustomRow = Assert.Single(DirectCast(Source.DataSource, IEnumerable).Cast(Of Raldano.Bayan.Business.Reports.Views.Custom.Payroll.AR3)())

        Assert.Equal("180|180", Row.EmployeeTotalDeductions & "|" & CustomRow.EmployeeTotalDeductions)
    End Sub

    ' Security: the menu rights by role give, for each menu of the catalogue (the Workflow menus
    ' left out), the rights the role's bit string holds at the menu's index; menus without a right
    ' are left out unless all menus are asked for.
    <Fact>
    Public Sub Menu_rights_by_role_give_each_menu_the_right_the_roles_bit_string_holds()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr)
        Add(ConnStr, New Role With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .RoleID = 1, .RoleName = "Clerk", .Active = True, .RoleMenuRights = "830197"})
        Dim Report = Prepare(New MenuRightsByRoleReport(ConnStr, SourceEnum.None))
        ChooseOther(Report, ViewOptions.HierarchicalView)

        Dim Rows = RenderedRows(Of UserMenuRightsView)(Report, "UserMenuRightsView")

        Assert.Equal({"Setup|V", "HumanResources|AEV", "Payroll|AV", "Training|AV"},
                     Rows.Select(Function(R) R.MenuName & "|" & If(R.CanAdd, "A", "") & If(R.CanEdit, "E", "") & If(R.CanDelete, "D", "") & If(R.CanView, "V", "")).ToArray())
    End Sub

    ' Security: the levels view gives one row per menu and right (add, edit, delete, view), "1"
    ' where granted; with all menus asked for, a menu without a right is there with "0" throughout.
    <Fact>
    Public Sub Menu_rights_levels_give_one_row_per_right_and_all_menus_when_asked()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr)
        Add(ConnStr, New Role With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .RoleID = 1, .RoleName = "Clerk", .Active = True, .RoleMenuRights = "03"})
        Dim Report = Prepare(New MenuRightsByRoleReport(ConnStr, SourceEnum.None))
        ChooseOther(Report, ViewOptions.TabularView)
        ChooseOptions(Report, OptionsEnum.ShowAllMenus)

        Dim Rows = RenderedRows(Of MenuRightsLevelView)(Report, "MenuRightsLevelView")

        Assert.Equal({"0:0000", "1:1101", "2:0000", "3:0000", "4:0000"},
                     Rows.GroupBy(Function(R) R.Level1MenuIndex).Select(Function(G) G.Key & ":" & String.Concat(G.Select(Function(R) R.Value))).ToArray())
    End Sub

    ' Vacations: the consumption summary gives, per employee and vacation type, the yearly
    ' entitlement, the days taken in the pay month and what the type's payment allowance paid.
    <Fact>
    Public Sub Vacation_consumption_summary_gives_entitlement_taken_and_paid()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Add(ConnStr,
            New Allowance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .AllowanceCode = "VAC", .AllowanceName = "Vacation pay"},
            New VacationType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .VacationTypeCode = "AL", .VacationTypeName = "Annual leave", .Accrued = True, .PaymentAllowanceCode = "VAC"},
            New EmployeeVacationEntitlement With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .VacationTypeCode = "AL", .EntitlementDays = 14D},
            PayrollRow("000001", "03/2024", "USD", 1000D),
            New MonthlyPayrollVacation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = "000001", .VacationTypeCode = "AL", .Taken = 2D},
            New Raldano.Bayan.Entities.MonthlyPayrollAllowance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = "000001", .ForMonth = "03/2024", .AllowanceCode = "VAC", .AllowanceAmount = 120D, .TotalAmount = 120D})
        Dim Report = Prepare(New VacationConsumptionSummaryReport(ConnStr, SourceEnum.None))
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        Dim Rows = RenderedRows(Of ReservedVacationsByMonthView)(Report, "ReservedVacationsByMonthView")

        Assert.Equal({"AL|1|14", "AL|2|2", "AL|3|120"}, Rows.Select(Function(R) R.VacationTypeCode & "|" & R.RecordTypeLevel2Code & "|" & R.Amount.ToString("0")).ToArray())
    End Sub

    ' Vacations: the end of month vacation cost gives the month's vacation days (open, added, taken,
    ' paid, adjusted, close and the share consumed) and their cost: at the type's day rate (cost
    ' mode "4": the salary over 30 days), the days taken at the month's daily salary.
    <Fact>
    Public Sub EOM_vacation_cost_gives_the_months_days_and_their_cost()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Dim Month = PayrollRow("000001", "03/2024", "USD", 3000D)
        Month.MonthPayrollDays = 20D
        Add(ConnStr,
            New MonthDaysMode With {.ClusterCode = Cluster, .MonthDaysModeCode = "4", .MonthDaysModeName = "Thirty days"},
            New PayrollCalculationMode With {.ClusterCode = Cluster, .CalculationModeID = 1, .CalculationModeName = "Normal"},
            New CalendarType With {.ClusterCode = Cluster, .CalendarTypeID = 1, .CalendarTypeName = "Gregorian"},
            New MainSetup With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .MonthCutOffDay = 31, .MonthDaysModeCode = "4", .PayrollCalculationModeID = 1, .SystemCalendarTypeID = 1},
            New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .FirstDate = #3/1/2024#, .LastDate = #3/31/2024#, .StartDate = #3/1/2024#, .EndDate = #3/31/2024#, .MonthPayrollDays = 20D},
            New VacationType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .VacationTypeCode = "AL", .VacationTypeName = "Annual leave", .Accrued = True, .CostModeCode = "4"},
            Month,
            New MonthlyPayrollVacation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = "000001", .VacationTypeCode = "AL",
                                             .OpenBalance = 20D, .Added = 2D, .Taken = 3D, .Paid = 1D, .Adjustment = 0D, .CloseBalance = 18D})
        Dim Report = Prepare(New EOMVacationCostReport(ConnStr, SourceEnum.None))
        ChooseOther(Report, VacationViewOption.ByDaysAndAmount)
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        Dim Rows = RenderedRows(Of EOMVacationCostView)(Report, "EOMVacationCostView")

        Assert.Equal({"0|20", "0|2", "0|3", "0|1", "0|0", "0|18", "0|20", "1|2000", "1|200", "1|450", "1|100", "1|0", "1|1800", "1|27.5"},
                     Rows.Select(Function(R) R.RecordTypeLevel3Code & "|" & R.Amount.ToString("0.##")).ToArray())
    End Sub

    ' Vacations: with the total vacation balances asked for, each employee gets one set of total
    ' rows ("ALL") over his vacation types, whose share consumed is worked out from the totals.
    <Fact>
    Public Sub EOM_vacation_cost_totals_each_employees_vacation_types()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002")
        Add(ConnStr, EOMVacationCostSetup())
        Add(ConnStr,
            New VacationType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .VacationTypeCode = "AL", .VacationTypeName = "Annual leave", .Accrued = True, .CostModeCode = "4"},
            New VacationType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .VacationTypeCode = "SL", .VacationTypeName = "Sick leave", .Accrued = True, .CostModeCode = "4"},
            PayrollRow("000001", "03/2024", "USD", 3000D), PayrollRow("000002", "03/2024", "USD", 3000D),
            New MonthlyPayrollVacation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = "000001", .VacationTypeCode = "AL",
                                             .OpenBalance = 20D, .Added = 0D, .Taken = 3D, .Paid = 1D, .Adjustment = 0D, .CloseBalance = 16D},
            New MonthlyPayrollVacation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = "000001", .VacationTypeCode = "SL",
                                             .OpenBalance = 10D, .Added = 0D, .Taken = 5D, .Paid = 0D, .Adjustment = 0D, .CloseBalance = 5D},
            New MonthlyPayrollVacation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = "000002", .VacationTypeCode = "AL",
                                             .OpenBalance = 10D, .Added = 0D, .Taken = 1D, .Paid = 0D, .Adjustment = 0D, .CloseBalance = 9D})
        Dim Report = Prepare(New EOMVacationCostReport(ConnStr, SourceEnum.None))
        ChooseOther(Report, VacationViewOption.ByDays)
        ChooseOptions(Report, OptionsEnum.ShowTotalVacationBalances)
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        Dim Totals = RenderedRows(Of EOMVacationCostView)(Report, "EOMVacationCostView").Where(Function(R) R.RecordTypeLevel1Code = "ALL" AndAlso (R.RecordTypeLevel2Code = "0" OrElse R.RecordTypeLevel2Code = "9"))

        Assert.Equal({"000001|0|30", "000001|9|30", "000002|0|10", "000002|9|10"},
                     Totals.Select(Function(R) R.EmployeeNumber & "|" & R.RecordTypeLevel2Code & "|" & R.Amount.ToString("0.##")).OrderBy(Function(L) L).ToArray())
    End Sub

    ' Vacations under cost mode 3 (daily wage): the day's rate is the salary over the employee's
    ' entitlement days as stored, 22.5 here (4500 / 22.5 = 200 a day), so 7 closing days cost 1400.
    <Fact>
    Public Sub EOM_vacation_cost_rates_a_day_on_the_fractional_entitlement_days()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Add(ConnStr, EOMVacationCostSetup())
        Add(ConnStr,
            New VacationType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .VacationTypeCode = "AL", .VacationTypeName = "Annual leave", .Accrued = True, .CostModeCode = "3"},
            New EmployeeVacationEntitlement With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .VacationTypeCode = "AL", .EntitlementDays = 22.5D},
            PayrollRow("000001", "03/2024", "USD", 4500D),
            New MonthlyPayrollVacation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = "000001", .VacationTypeCode = "AL",
                                             .OpenBalance = 7D, .Added = 0D, .Taken = 0D, .Paid = 0D, .Adjustment = 0D, .CloseBalance = 7D})
        Dim Report = Prepare(New EOMVacationCostReport(ConnStr, SourceEnum.None))
        ChooseOther(Report, VacationViewOption.ByAmount)
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        Dim Close = RenderedRows(Of EOMVacationCostView)(Report, "EOMVacationCostView").Single(Function(R) R.RecordTypeLevel1Code = "AL" AndAlso R.RecordTypeLevel2Code = "8")

        Assert.Equal(1400D, Close.Amount)
    End Sub

    ''' <summary>The thirty-day month mode, the main setup and March 2024 that the EOM vacation cost report reads.</summary>
    Private Function EOMVacationCostSetup() As Object()
        Return {New MonthDaysMode With {.ClusterCode = Cluster, .MonthDaysModeCode = "4", .MonthDaysModeName = "Thirty days"},
                New PayrollCalculationMode With {.ClusterCode = Cluster, .CalculationModeID = 1, .CalculationModeName = "Normal"},
                New CalendarType With {.ClusterCode = Cluster, .CalendarTypeID = 1, .CalendarTypeName = "Gregorian"},
                New MainSetup With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .MonthCutOffDay = 31, .MonthDaysModeCode = "4", .PayrollCalculationModeID = 1, .SystemCalendarTypeID = 1},
                New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .FirstDate = #3/1/2024#, .LastDate = #3/31/2024#, .StartDate = #3/1/2024#, .EndDate = #3/31/2024#, .MonthPayrollDays = 30D}}
    End Function

    ' Post payroll calculation: the date the filter page offers, filled in, is the pay month whose
    ' changes since its last trial calculation are listed.
    <Fact>
    Public Sub Post_payroll_calculation_lists_the_changes_of_the_pay_month_filled_in()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Dim March = PayMonthRow("03/2024", Posted:=False)
        March.LastTrialDate = #3/20/2024#
        Add(ConnStr, March,
            New AuditLogTable With {.ClusterCode = Cluster, .TableName = "Employee", .TableDescription = "Employees", .AffectsPayrollCalculation = True},
            New AuditLog With {.LogID = 1, .ClusterCode = Cluster, .PropertyCode = PropertyCode, .TableName = "Employee", .LogTime = #3/25/2024#, .ActionTypeCode = "U", .LoginName = "admin", .EmployeeNumber = "000001"})
        Dim Report = Prepare(New PostPayrollCalculationReport(ConnStr, SourceEnum.None))
        Report.FilterCriteiraObj.DateSelectionList.Single().Value = "03/2024"

        Dim Row = Assert.Single(RenderedRows(Of Raldano.Bayan.Entities.Extensions.Views.Setup.General.AuditLog)(Report, "AuditLog"))

        Assert.Equal("1|Employees|000001", Row.LogID & "|" & Row.TableDescription & "|" & Row.EmployeeNumber)
    End Sub

    ' Reports of one pay month: the date choices the filter page offers, filled in (the month, and the
    ' from and to dates where offered), are what the report reads, so it runs for that month (with
    ' the list the page offers chosen, where the report needs one).
    <Theory>
    <InlineData("AR1Report")>
    <InlineData("AttendanceSheetReport")>
    <InlineData("BankPayrollListReport")>
    <InlineData("BasicSalaryVarianceReport")>
    <InlineData("BudgetReport")>
    <InlineData("CPABankPayrollList")>
    <InlineData("CPACashBankList")>
    <InlineData("EOMAccruedVacationBalancesReport")>
    <InlineData("EOMVacationCostReport")>
    <InlineData("EmployeeChangeOfStatusReport", "MovementType")>
    <InlineData("EmployeesWithNoSocialSecurityDeductionReport")>
    <InlineData("FTEByEmployeeTypeReport")>
    <InlineData("FTEByGradeReport")>
    <InlineData("FTEByHourReport")>
    <InlineData("JournalVoucherByAccountReport", "VouchType=1:Payroll")>
    <InlineData("MonthlyAccruedVacationsReport")>
    <InlineData("MonthlyDeductionsReport")>
    <InlineData("MonthlyEmployeeLogReport")>
    <InlineData("MonthlyLeaves")>
    <InlineData("SocialSecurityMembersListReport")>
    <InlineData("TerminatedMonthlySupplementReport")>
    <InlineData("TurnOverReport")>
    <InlineData("UnifiedSocialSecurityReport")>
    <InlineData("VacationConsumptionSummaryReport")>
    <InlineData("YTDDeductionReport", "Deduction=SSD:Social security")>
    Public Sub Pay_month_reports_run_for_the_dates_filled_in_on_the_filter_page(Name As String, Optional List As String = Nothing)
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Add(ConnStr, EOMVacationCostSetup())
        Add(ConnStr, PayrollRow("000001", "03/2024", "USD", 1000D), New SignificantDeduction With {.ClusterCode = Cluster, .DeductionKey = "SSD", .DeductionDescription = "Social security"},
            New PropertySignificantDeduction With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .DeductionKey = "SSD", .DeductionCode = "SSD"})
        Dim Report = Prepare(CType(Activator.CreateInstance(GetType(ReportBaseNew).Assembly.GetType("Raldano.Bayan.Business.Reports." & Name, True), ConnStr, SourceEnum.None), ReportBaseNew))
        If List = "MovementType" Then
            ' Movement types are offered by number.
            Helper.AddOtherOptionsToFilterCriteiraObj(Report.FilterCriteiraObj, New List(Of FilterSource(Of Integer, String)) From {New FilterSource(Of Integer, String) With {.Key = 1, .Value = "Promotion"}}, OtherOptionsEnum.ComboBox, New Lexicon().GetLexiconText(List))
            Helper.SetDefaultOptionsValue(Report.FilterCriteiraObj, New Lexicon())
        ElseIf List IsNot Nothing Then
            OfferList(Report, List.Split("="c)(0), List.Split("="c)(1))
        End If
        For Each Choice In Report.FilterCriteiraObj.DateSelectionList.Where(Function(D) D.Key <> DateSelectionEnum.ShowOnlyInThisMonth)
            Choice.Value = If(Choice.Key = DateSelectionEnum.FromDate, #3/1/2024#, If(Choice.Key = DateSelectionEnum.ToDate, CObj(#3/31/2024#), "03/2024"))
        Next

        Assert.NotNull(Report.GenerateReport())
    End Sub

End Class
