Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Business.Reports
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Xunit

''' <summary>
''' One test a Bayan report family not tested elsewhere, generated and rendered on data the test makes,
''' its rows and totals read back from the report the engine's stand-in rendered.
''' </summary>
Public Class FamilyTests

    ' Payroll lists: the monthly payroll list gives, per employee and month, the deductions, the cash
    ' allowances and then one line per salary figure (head count, days, basic, ..., net).
    <Fact>
    Public Sub Monthly_payroll_list_gives_deductions_allowances_and_salary_lines()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Dim Month = PayrollRow("000001", "03/2024", "USD", 1000D)
        Month.NetSalary = 1150D : Month.TotalAllowances = 200D : Month.TotalDeductions = 50D : Month.WorkingDays = 30D
        Add(ConnStr,
            New Allowance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .AllowanceCode = "HOU", .AllowanceName = "Housing"},
            New Deduction With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .DeductionCode = "LON", .DeductionName = "Loan"},
            Month,
            New Raldano.Bayan.Entities.MonthlyPayrollAllowance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = "000001", .ForMonth = "03/2024", .AllowanceCode = "HOU", .AllowanceAmount = 200D, .TotalAmount = 200D},
            DeductionRow("000001", "03/2024", "LON", 50D))
        Dim Report = Prepare(New MonthlyPayRollListReport(ConnStr, SourceEnum.None))
        ' The filter is narrowed to active employees and the pay month is set before the rows are
        ' read, as in most of the report tests below.
        ChooseOther(Report, EmployeeStatus.ActiveEmployees)
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        Dim Rows = RenderedRows(Of Raldano.Bayan.Business.Reports.Views.BuiltIn.Payroll.MonthlyPayrollList.Payroll)(Report, "Payroll")

        ' Rows come in the order deductions (type 10), then cash allowances (type 7), then the
        ' salary figures 1 to 12 without 6, 7 and 10. Each salary line has an empty detail code.
        ' Head count 1, days 30, basic 1000, allowances 200, deductions 50 and net 1150 match the
        ' values set above.
        Assert.Equal("10:LON:50 7:HOU:200 1::1 2::30 3::1000 4::0 5::0 8::200 9::1000 11::50 12::1150", String.Join(" ", Rows.Select(Function(R) CInt(R.RecordTypeCode) & ":" & R.DetailCode & ":" & R.Amount.ToString("0"))))
    End Sub

    ' Payroll free selection: the pay month's payroll employees with their salary columns, the totals
    ' summing each column.
    <Fact>
    Public Sub Payroll_free_selection_lists_the_months_payrolls_with_their_totals()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002")
        ' The fourth PayrollRow argument is the basic salary. It is the value column 2 shows here,
        ' and in the social security test it is the value copied into SSSalary.
        Add(ConnStr, PayrollRow("000001", "03/2024", "USD", 1000D), PayrollRow("000002", "03/2024", "USD", 1500D))
        Dim Report = Prepare(New PREmployeeFreeSelectionReport(ConnStr))
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        Dim Lines = Rendered(Report).RenderedLines

        ' Texts are read by position: text 0 is the employee number and text 2 the basic salary.
        ' In the footer band, text 2 sums 1000 and 1500 to 2500.
        Assert.Equal("000001|1000 000002|1500", String.Join(" ", Lines.Where(Function(L) L.BandName = "MainDataBand").Select(Function(L) L.Texts(0).Value & "|" & L.Texts(2).Value)))
        Assert.Equal("2500", Lines.Single(Function(L) L.BandName = "MainFooterBand").Texts(2).Value)
    End Sub

    ' Payroll free selection: the allowances chosen on the filter page each get a column under their
    ' name, the cash one with the cash allowance's amount and the in-kind one with the in-kind amount.
    <Fact>
    Public Sub Payroll_free_selection_gives_the_chosen_cash_and_in_kind_allowances()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Add(ConnStr,
            New Allowance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .AllowanceCode = "HOU", .AllowanceName = "Housing"},
            New Allowance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .AllowanceCode = "CAR", .AllowanceName = "Car", .Inkind = True},
            PayrollRow("000001", "03/2024", "USD", 1000D),
            New Raldano.Bayan.Entities.MonthlyPayrollAllowance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = "000001", .ForMonth = "03/2024", .AllowanceCode = "HOU", .AllowanceAmount = 200D, .TotalAmount = 200D},
            New Raldano.Bayan.Entities.MonthlyPayrollAllowance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = "000001", .ForMonth = "03/2024", .AllowanceCode = "CAR", .AllowanceAmount = 75D, .TotalAmount = 75D})
        ' The page posts the filter with the codes chosen, and the report registers its columns from them.
        Dim Report = New PREmployeeFreeSelectionReport(ConnStr)
        ' Unlike the other tests, the lists are offered before Prepare. Prepare's return value is
        ' not kept here, since the report object is already in hand.
        OfferList(Report, "CashAllowane", "HOU:Housing")
        OfferList(Report, "InkindAllowance", "CAR:Car")
        Prepare(Report)
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        Dim Lines = Rendered(Report).RenderedLines
        ' Zip pairs header and data texts by position and stops at the shorter band, so each pair
        ' is one column's name with its value. Only Housing, cash at 200, and Car, in kind at 75,
        ' are checked.
        Dim Columns = Lines.First(Function(L) L.BandName = "MainHeaderBand").Texts.Zip(Lines.Single(Function(L) L.BandName = "MainDataBand").Texts, Function(H, D) H.Value & "=" & D.Value)

        Assert.Equal("Housing=200 Car=75", String.Join(" ", Columns.Where(Function(C) C.StartsWith("Housing=") OrElse C.StartsWith("Car="))))
    End Sub

    ' Payroll free selection: the date the filter page offers, filled in, is the pay month listed.
    <Fact>
    Public Sub Payroll_free_selection_lists_the_pay_month_filled_in_on_the_filter_page()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Add(ConnStr, PayrollRow("000001", "02/2024", "USD", 900D), PayrollRow("000001", "03/2024", "USD", 1000D))
        Dim Report = Prepare(New PREmployeeFreeSelectionReport(ConnStr))
        ' The pay month is typed into the report's date selection instead of going through
        ' SetDate. Single throws unless the report offers exactly one such selection. The February
        ' payroll of 900 must not appear.
        Report.FilterCriteiraObj.DateSelectionList.Single().Value = "03/2024"

        Dim Line = Rendered(Report).RenderedLines.Single(Function(L) L.BandName = "MainDataBand")

        Assert.Equal("000001|1000", Line.Texts(0).Value & "|" & Line.Texts(2).Value)
    End Sub

    ' CPA lists: the deductions by section list the CPA's own deduction codes one by one and fold
    ' every other deduction of the employee's month into one "Others" line.
    <Fact>
    Public Sub CPA_deductions_by_section_fold_other_codes_into_Others()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Add(ConnStr,
            New Deduction With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .DeductionCode = "SSD", .DeductionName = "Social security"},
            New Deduction With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .DeductionCode = "LON", .DeductionName = "Loan"},
            New Deduction With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .DeductionCode = "CAR", .DeductionName = "Car"},
            PayrollRow("000001", "03/2024", "USD", 1000D),
            DeductionRow("000001", "03/2024", "SSD", 30D), DeductionRow("000001", "03/2024", "LON", 50D), DeductionRow("000001", "03/2024", "CAR", 20D))
        Dim Report = Prepare(New CPAMonthlyDeductionsBySection(ConnStr, SourceEnum.None))
        ChooseOther(Report, EmployeeStatus.ActiveEmployees)
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        Dim Rows = RenderedRows(Of PayrollReportView)(Report, "PayrollReportView")

        ' SSD is listed on its own with 30. LON 50 and CAR 20 fold into one ZZOthers line of 70,
        ' which comes after it.
        Assert.Equal("SSD:30 ZZOthers:70", String.Join(" ", Rows.Select(Function(R) R.DetailCode & ":" & R.Amount.ToString("0"))))
    End Sub

    ' Budget: the annual budget discrepancies give each budget line's employees paid in the month,
    ' with the line's head count and how far each basic salary falls outside the line's pay range.
    <Fact>
    Public Sub Budget_discrepancy_gives_each_paid_employee_outside_the_lines_pay_range()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002")
        Dim Below = PayrollRow("000001", "03/2024", "USD", 900D)
        ' Both payrolls are placed under occupation CK, so they fall on the budget line for unit
        ' 1, CK and year 2024 added below.
        Below.OccupationCode = "CK"
        Dim Above = PayrollRow("000002", "03/2024", "USD", 1500D)
        Above.OccupationCode = "CK"
        Add(ConnStr,
            New Occupation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .OccupationCode = "CK", .OccupationName = "Cook"},
            New Budget With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .BudgetYear = 2024, .UnitID = 1, .OccupationCode = "CK", .MaxCount = 3, .MinPay = 1000D, .MaxPay = 1200D},
            Below, Above)
        Dim Report = Prepare(New BudgetReport(ConnStr, SourceEnum.None))
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        Dim Rows = RenderedRows(Of AnuualBudgetDiscrepancyView)(Report, "AnuualBudgetDiscrepancyView")

        ' The line's range is 1000 to 1200. 900 is 100 under the minimum, shown as -100, and 1500
        ' is 300 over the maximum. 2/3 is the two paid CK employees against the line's MaxCount of
        ' 3.
        Assert.Equal("Cook|000001|2/3|-100 Cook|000002|2/3|300", String.Join(" ", Rows.Select(Function(R) R.OccupationName & "|" & R.EmployeeNumber & "|" & R.EmpCount & "/" & R.MaxCount & "|" & R.PayDiff.Value.ToString("0"))))
    End Sub

    ' Basic salary variance: per employee whose basic salary differs from the previous pay month's,
    ' both salaries, the difference and the kind (new, increase, decrease, terminated).
    <Fact>
    Public Sub Basic_salary_variance_gives_each_change_since_the_previous_month()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002", "000003", "000004")
        ' Both February and March are stored as pay months, so March has a previous month to
        ' compare with.
        Add(ConnStr,
            New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "02/2024", .FirstDate = #2/1/2024#, .LastDate = #2/29/2024#, .StartDate = #2/1/2024#, .EndDate = #2/29/2024#},
            New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .FirstDate = #3/1/2024#, .LastDate = #3/31/2024#, .StartDate = #3/1/2024#, .EndDate = #3/31/2024#},
            PayrollRow("000001", "02/2024", "USD", 1000D), PayrollRow("000001", "03/2024", "USD", 1100D),
            PayrollRow("000002", "02/2024", "USD", 1000D), PayrollRow("000002", "03/2024", "USD", 1000D),
            PayrollRow("000003", "02/2024", "USD", 800D), PayrollRow("000004", "03/2024", "USD", 700D))
        Dim Report = Prepare(New BasicSalaryVarianceReport(ConnStr, SourceEnum.None))
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        Dim Rows = RenderedRows(Of BasicSalaryVarianceView)(Report, "BasicSalaryVarianceView")

        ' 000001 rises from 1000 to 1100 (Increase, 100), and 000002 stays at 1000 and gets no
        ' row. 000004, paid only in March, is New at 0 to 700. 000003, paid only in February, is
        ' Terminated at 800 to 0, a difference of -800. The rows are expected in this order.
        Assert.Equal("000001|Increase|1000>1100|100 000004|New|0>700|700 000003|Terminated|800>0|-800", String.Join(" ", Rows.Select(Function(R) R.EmployeeNumber & "|" & R.Type & "|" & R.PreviousMonthBasicSalary.ToString("0") & ">" & R.CurrentMonthBasicSalary.ToString("0") & "|" & R.SalaryDifference.ToString("0"))))
    End Sub

    ' Workflow request forms: opened on requests chosen by ID, the new hire form gives each of them
    ' with the data sources of the requests' employees only (here the dependants).
    <Fact>
    Public Sub New_hire_request_form_gives_each_request_with_its_employees_dependants()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002")
        ' The request details are stored as XML built from a NewHireRequest. The Description
        ' "Night auditor" appears in the result only through that XML.
        Dim Details = New Raldano.Bayan.Entities.Extensions.WFRequests.NewHireRequest With {.Description = "Night auditor"}.GetXML()
        Add(ConnStr,
            New Gender With {.ClusterCode = Cluster, .GenderCode = "M", .GenderName = "Male"},
            New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .FirstDate = #3/1/2024#, .LastDate = #3/31/2024#, .StartDate = #3/1/2024#, .EndDate = #3/31/2024#},
            New WFRequest With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .RequestID = 5, .RequestTypeID = Raldano.Bayan.Entities.Extensions.Constants.RequestTypesEnum.NewHire, .RequestDate = #3/2/2024#,
                                .EmployeeNumber = "000001", .RequestedByNumber = "000001", .RequestStateCode = "A", .RequestDetails = Details},
            New EmployeeDependant With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .DependantNumber = 1, .DependantName = "Sara", .BirthDate = #5/1/2015#},
            New EmployeeDependant With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000002", .DependantNumber = 1, .DependantName = "Omar", .BirthDate = #5/1/2016#})
        Dim Report = Prepare(New NewHireRequestReport(ConnStr, SourceEnum.None))
        ' Only request 5 is chosen, and it belongs to 000001. So 000002's dependant Omar must be
        ' left out, and Sara is the single dependant.
        Report.FilterCriteiraObj.CommonVeriables.RequestIDList = New List(Of Long) From {5}

        Dim Result = Rendered(Report)
        Dim Request = Assert.Single(Result.GetRegisteredData("Employee").Cast(Of Raldano.Bayan.Business.Reports.Views.BuiltIn.Workflow.NewHire.Employee)())
        Dim Dependant = Assert.Single(Result.GetRegisteredData("EmployeeDependant").Cast(Of Raldano.Bayan.Business.Reports.Views.Custom.HR.EmployeeDependant)())

        Assert.Equal("5|000001|Night auditor|Sara", Request.RequestID & "|" & Request.EmployeeNumber & "|" & Request.Description & "|" & Dependant.DependantName)
    End Sub

    ' Personnel action form: per employee the last salary movement (previous, increase, new); an
    ' employee without one gets a row holding the current basic salary as the previous salary.
    <Fact>
    Public Sub Personnel_action_form_gives_each_employees_last_salary_movement()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002")
        Using Cxt As New Raldano.Bayan.EntityFramework.BayanEntities(ConnStr)
            ' Both employees get a current basic salary of 1000, saved in their own context before
            ' the movements are added.
            For Each E In Cxt.Set(Of Employee)() : E.CurrentBasicSalary = 1000D : Next
            Cxt.SaveChanges()
        End Using
        Add(ConnStr,
            New EmployeeMovement With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .MovementID = 1, .EmployeeNumber = "000001", .MovementDate = #1/1/2024#},
            New EmployeeMovementIncreas With {.ClusterCode = Cluster, .MovementID = 1, .OldBasicSalary = 900D, .IncreaseAmount = 100D, .NewBasicSalary = 1000D, .StartDate = #1/1/2024#},
            New EmployeeMovement With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .MovementID = 2, .EmployeeNumber = "000001", .MovementDate = #3/1/2024#},
            New EmployeeMovementIncreas With {.ClusterCode = Cluster, .MovementID = 2, .OldBasicSalary = 1000D, .IncreaseAmount = 200D, .NewBasicSalary = 1200D, .StartDate = #3/1/2024#})
        Dim Report = Prepare(New PersonnelActionForm(ConnStr, SourceEnum.None))
        ChooseSingle(Report, "PAFType", "1")

        Dim Rows = RenderedRows(Of Raldano.Bayan.Business.Reports.Views.BuiltIn.HR.PersonalActionForm.SalaryMovement)(Report, "SalaryMovement")

        ' For 000001 the 1 March movement (1000 plus 200 is 1200) is taken over the January one.
        ' 000002 has no movement, so its row holds the current 1000 as the previous salary and 0
        ' as both increase and new salary.
        Assert.Equal("000001|1000|200|1200 000002|1000|0|0", String.Join(" ", Rows.Select(Function(R) R.EmployeeNumber & "|" & R.PreviousSalary.ToString() & "|" & R.IncreaseAmount.ToString() & "|" & R.NewSalary.ToString())))
    End Sub

    ' HR lists: the dependants by age put each dependant of the filter's employees in an age band of
    ' the rank step's years (10 by default) at the report's date.
    <Fact>
    Public Sub Dependants_by_age_put_each_dependant_in_its_age_band()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Add(ConnStr,
            New DependantType With {.ClusterCode = Cluster, .DependantTypeCode = "C", .DependantTypeName = "Child"},
            New EmployeeDependant With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .DependantNumber = 1, .DependantTypeCode = "C", .DependantName = "Sara", .BirthDate = #5/1/2015#},
            New EmployeeDependant With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .DependantNumber = 2, .DependantTypeCode = "C", .DependantName = "Omar", .BirthDate = #1/1/2010#})
        Dim Report = Prepare(New DependantsByAge(ConnStr, SourceEnum.None))
        ChooseOther(Report, EmployeeStatus.ActiveEmployees)
        SetDate(Report, DateSelectionEnum.ToDate, #3/31/2024#)

        Dim Rows = RenderedRows(Of DependantsByAgeView)(Report, "DependantsByAgeView")

        ' At 31 March 2024, Sara, born 1 May 2015, is 8 and falls in rank 1, band 0-10. Omar, born
        ' 1 January 2010, is 14 and falls in rank 2, band 10-20.
        Assert.Equal("Sara|Child|8|1|0-10 Omar|Child|14|2|10-20", String.Join(" ", Rows.Select(Function(R) R.DependantName & "|" & R.DependantTypeName & "|" & R.Age & "|" & R.Rank & "|" & R.LowerLimit & "-" & R.UpperLimit)))
    End Sub

    ' Turnover: per unit, the head counts of the previous and this pay month, the month's hires and
    ' terminations, and the turnover (terminations over the average head count, in percent).
    <Fact>
    Public Sub Turnover_gives_each_units_head_counts_hires_and_terminations()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002", "000003")
        Using Cxt As New Raldano.Bayan.EntityFramework.BayanEntities(ConnStr)
            ' Moving 000003's start to 10 March makes it the month's hire. The termination below,
            ' dated 1 March, makes 000002 the month's leaver.
            Cxt.Set(Of Employee)().Single(Function(E) E.EmployeeNumber = "000003").StartDate = #3/10/2024#
            Cxt.SaveChanges()
        End Using
        Add(ConnStr,
            New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "02/2024", .FirstDate = #2/1/2024#, .LastDate = #2/29/2024#, .StartDate = #2/1/2024#, .EndDate = #2/29/2024#},
            New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .FirstDate = #3/1/2024#, .LastDate = #3/31/2024#, .StartDate = #3/1/2024#, .EndDate = #3/31/2024#},
            PayrollRow("000001", "02/2024", "USD", 1000D), PayrollRow("000002", "02/2024", "USD", 1000D),
            PayrollRow("000001", "03/2024", "USD", 1000D), PayrollRow("000003", "03/2024", "USD", 1000D),
            New CareerTermination With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000002", .MovementDate = #3/1/2024#, .Voluntary = True})
        Dim Report = Prepare(New TurnOverReport(ConnStr, SourceEnum.None))
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        Dim Row = Assert.Single(RenderedRows(Of TurnOverForMonthView)(Report, "TurnOverForMonthView"))

        ' February counts 000001 and 000002, and March counts 000001 and 000003, so both head
        ' counts are 2. There is one hire and one termination, which is voluntary. Turnover is 1
        ' termination over an average head count of 2, which is 50 percent.
        Assert.Equal("U1|2|2|1|1|1|50", Row.UnitCode & "|" & Row.PrevMonthHeadCount & "|" & Row.CurrentMonthHeadCount & "|" & Row.Hires & "|" & Row.Termination & "|" & Row.VolTermination & "|" & Row.Turn.Value.ToString("0.##"))
    End Sub

    ' FTE: the full-time equivalents of the pay month, per employee with its grade: the days paid
    ' over the month's working days.
    <Fact>
    Public Sub FTE_by_grade_gives_the_days_paid_over_the_working_days()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002")
        Dim Full = PayrollRow("000001", "03/2024", "USD", 1000D)
        Full.GradeCode = "G1" : Full.WorkingDays = 26D
        Dim Half = PayrollRow("000002", "03/2024", "USD", 1000D)
        ' 000002 is paid 13 of 26 working days, and 13 / 26 gives 0.5. 000001 keeps the paid days
        ' PayrollRow sets and is expected at 1.
        Half.GradeCode = "G1" : Half.WorkingDays = 26D : Half.PaidDays = 13D
        Add(ConnStr, New Grade With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .GradeCode = "G1", .GradeName = "Grade one"}, Full, Half)
        Dim Report = Prepare(New FTEByGradeReport(ConnStr, SourceEnum.None))
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        Dim Rows = RenderedRows(Of FTEByGradeView)(Report, "FTEByGradeView")

        Assert.Equal("000001|Grade one|1 000002|Grade one|0.5", String.Join(" ", Rows.Select(Function(R) R.EmployeeNumber & "|" & R.GradeName & "|" & R.Amount.ToString("0.##"))))
    End Sub

    ' Vacation sheets: one row per day of each vacation taken in the period (days outside it left
    ' out), with the vacation type's symbol.
    <Fact>
    Public Sub Vacation_sheet_gives_each_vacation_day_of_the_period()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Add(ConnStr,
            New VacationType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .VacationTypeCode = "AL", .VacationTypeName = "Annual leave", .VacationSymbol = "A"},
            New EmployeeVacation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .VacationTypeCode = "AL", .AdjustmentFlag = "C", .StartDate = #1/1/2024#, .VacationDays = 14D, .Credit = True},
            New EmployeeVacation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .VacationTypeCode = "AL", .AdjustmentFlag = "N", .StartDate = #2/28/2024#, .EndDate = #3/2/2024#, .VacationDays = 4D})
        Dim Report = Prepare(New VacationSheetReport(ConnStr, SourceEnum.None))
        ChooseOther(Report, EmployeeStatus.ActiveEmployees)
        SetMonth(Report, "03/2024")

        Dim Rows = RenderedRows(Of VacationSheetView)(Report, "VacationSheetView")

        ' The credit row (flag C, no end date) yields no day. The leave taken runs from 28
        ' February to 2 March 2024, four days in a leap year, which matches VacationDays 4. Only 1
        ' and 2 March fall in the chosen month.
        Assert.Equal("000001|1|A 000001|2|A", String.Join(" ", Rows.Select(Function(R) R.EmployeeNumber & "|" & R.TKDay & "|" & R.VacationSymbol)))
    End Sub

    ' Vacation balances: the employees whose balance of the chosen accrued type is over their yearly
    ' entitlement (their own, else the type's default days), with the days over it.
    <Fact>
    Public Sub Over_entitlement_balances_give_the_days_over_the_entitlement()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002", "000003")
        Add(ConnStr,
            New VacationType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .VacationTypeCode = "AL", .VacationTypeName = "Annual leave", .Accrued = True, .DefaultAnnualDays = 14D},
            New VacationType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .VacationTypeCode = "SL", .VacationTypeName = "Sick leave", .Accrued = True, .DefaultAnnualDays = 5D},
            New EmployeeVacationBalance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000003", .VacationTypeCode = "SL", .CurrentBalance = 9D},
            New EmployeeVacationEntitlement With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .VacationTypeCode = "AL", .EntitlementDays = 21D},
            New EmployeeVacationBalance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .VacationTypeCode = "AL", .CurrentBalance = 25D},
            New EmployeeVacationBalance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000002", .VacationTypeCode = "AL", .CurrentBalance = 16D},
            New EmployeeVacationBalance With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000003", .VacationTypeCode = "AL", .CurrentBalance = 10D})
        Dim Report = Prepare(New OverEntitlementVacationBalancesReport(ConnStr, SourceEnum.None))
        OfferList(Report, "VacationType", "AL:Annual leave", "SL:Sick leave")
        ChooseOther(Report, EmployeeStatus.ActiveEmployees)

        Dim Rows = RenderedRows(Of OverEntitlementVacationBalanceView)(Report, "OverEntitlementVacationBalanceView")

        ' 000001 has 25 days against its own entitlement of 21, so 4 over. 000002 has 16 against
        ' the type's default of 14, so 2 over. 000003's annual balance of 10 is under 14. Its sick
        ' leave balance of 9 exceeds that type's 5 days, yet no row is expected for it, so only
        ' annual leave is reported.
        Assert.Equal("000001|25|21|4 000002|16|14|2", String.Join(" ", Rows.Select(Function(R) R.EmployeeNumber & "|" & CDec(R.CurrentBalance).ToString("0") & "|" & CDec(R.EntitlementDays).ToString("0") & "|" & CDec(R.ExtraDays).ToString("0"))))
    End Sub

    ' Income tax: the yearly statement gives, per employee of the pay month's payroll, the year's
    ' gross salary and income tax, with the children.
    <Fact>
    Public Sub PNA_tax_statement_sums_the_years_gross_and_income_tax()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002")
        Add(ConnStr,
            PayrollRow("000001", "01/2024", "USD", 1000D), PayrollRow("000001", "03/2024", "USD", 1200D), PayrollRow("000001", "12/2023", "USD", 900D),
            PayrollRow("000002", "01/2024", "USD", 1000D),
            New EmployeeDependant With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .DependantNumber = 1, .DependantName = "Sara", .BirthDate = #5/1/2015#})
        Dim Report = Prepare(New PNATaxReport(ConnStr, SourceEnum.None))
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        Dim Row = Assert.Single(RenderedRows(Of PNAIncomTaxView)(Report, "PNAIncomTaxView"))

        ' For 000001, 2024 up to March holds January's 1000 and March's 1200, a gross of 2200;
        ' December 2023's 900 belongs to another year. The expected tax of 220 is a tenth of that
        ' gross. 000002, paid only in January, has no March payroll and gets no row. Sara counts
        ' as the one child.
        Assert.Equal("000001|2024|1|2200|220", Row.EmployeeNumber & "|" & Row.Year & "|" & Row.Children & "|" & CDec(Row.GrossSalary).ToString("0") & "|" & CDec(Row.IncomeTax).ToString("0"))
    End Sub

    ' Social security forms: the unified list gives each member of the pay month's payroll with
    ' the social security salary, "N" for one enrolled in the month and "T" for one leaving in it.
    <Fact>
    Public Sub Unified_social_security_marks_members_enrolled_and_leaving_in_the_month()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002", "000003", "000004")
        Using Cxt As New Raldano.Bayan.EntityFramework.BayanEntities(ConnStr)
            ' 000004 stays outside social security. 000002 enrols on 5 March, inside the pay
            ' month, and the other two in 2020.
            For Each E In Cxt.Set(Of Employee)().Where(Function(X) X.EmployeeNumber <> "000004")
                E.SSMember = True
                E.SSEnrollmentDate = If(E.EmployeeNumber = "000002", #3/5/2024#, #1/1/2020#)
            Next
            Cxt.SaveChanges()
        End Using
        Dim Leaving = PayrollRow("000003", "03/2024", "USD", 900D)
        Leaving.Terminated = True
        Dim Rows As New List(Of Object) From {
            New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .FirstDate = #3/1/2024#, .LastDate = #3/31/2024#, .StartDate = #3/1/2024#, .EndDate = #3/31/2024#},
            PayrollRow("000001", "03/2024", "USD", 1000D), PayrollRow("000002", "03/2024", "USD", 800D), Leaving, PayrollRow("000004", "03/2024", "USD", 700D)}
        ' The rows are collected first so this loop can copy each payroll's basic salary into
        ' SSSalary before anything is stored. OfType skips the PayrollMonth row.
        For Each P In Rows.OfType(Of MonthlyPayroll)() : P.SSSalary = P.BasicSalary : Next
        Add(ConnStr, Rows.ToArray())
        Dim Report = Prepare(New UnifiedSocialSecurityReport(ConnStr, SourceEnum.None))
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        Dim Lines = RenderedRows(Of UnifiedSocialSecurityView)(Report, "UnifiedSocialSecurityView")

        ' 000001 has an empty status, 000002, enrolled in March, is N, and 000003, marked
        ' Terminated, is T. Non-member 000004 gets no line even though it has a payroll.
        Assert.Equal("000001||1000 000002|N|800 000003|T|900", String.Join(" ", Lines.Select(Function(R) R.EmployeeNumber & "|" & R.RecordStatus & "|" & CDec(R.SSSalary).ToString("0"))))
    End Sub

    ' Attendance cards: each attendance and leave record of the period, with its week day, times in
    ' and out, the hours between them, and for a leave its hours and vacation type.
    <Fact>
    Public Sub Attendance_cards_give_each_record_of_the_period_with_its_hours()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Add(ConnStr,
            New VacationType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .VacationTypeCode = "SL", .VacationTypeName = "Sick leave"},
            New TKRecord With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .TransTypeCode = "A", .StartDate = #3/4/2024 8:00:00 AM#, .EndDate = #3/4/2024 4:30:00 PM#},
            New TKRecord With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .TransTypeCode = "L", .VacationTypeCode = "SL", .StartDate = #3/5/2024 9:00:00 AM#, .EndDate = #3/5/2024 11:00:00 AM#},
            New TKRecord With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .TransTypeCode = "A", .StartDate = #4/1/2024 8:00:00 AM#, .EndDate = #4/1/2024 4:00:00 PM#})
        Dim Report = Prepare(New AttendanceCardsReport(ConnStr, SourceEnum.None))
        ChooseOther(Report, EmployeeStatus.ActiveEmployees)
        SetMonth(Report, "03/2024")

        Dim Rows = RenderedRows(Of Raldano.Bayan.Business.Reports.Views.BuiltIn.TimeKeeping.AttendanceCard)(Report, "AttendanceCard")

        ' 4 March 2024 is a Monday, and 8:00 to 16:30 gives 8.5 hours. The Tuesday leave from 9:00
        ' to 11:00 gives 2 hours in both columns. The April record falls outside March and is left
        ' out. A null VacationHoursDiff is shown as 0.
        Assert.Equal("Monday|A|08:00:00|8.5|0| Tuesday|L|09:00:00|2|2|Sick leave", String.Join(" ", Rows.Select(Function(R) R.WeekDay & "|" & R.TransTypeCode & "|" & R.TimeIn.ToString() & "|" & CDec(R.HourDiff).ToString("0.#") & "|" & If(R.VacationHoursDiff, 0D).ToString("0.#") & "|" & R.VacationTypeName)))
    End Sub

    ' Custom reports: the attendance cards offer the custom report designer their cards and the
    ' card holders' details, the two that its relation links.
    <Fact>
    Public Sub Attendance_cards_offer_the_cards_and_their_employees_to_custom_reports()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Add(ConnStr,
            New TKRecord With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .TransTypeCode = "A", .StartDate = #3/4/2024 8:00:00 AM#, .EndDate = #3/4/2024 4:30:00 PM#})
        Dim Report = Prepare(New AttendanceCardsReport(ConnStr, SourceEnum.None))
        ChooseOther(Report, EmployeeStatus.ActiveEmployees)
        SetMonth(Report, "03/2024")

        Dim Sources = Report.CustomDatasourceList

        ' The two data source names are expected in this order.
        Assert.Equal({"AttendanceCard", "Employee"}, Sources.Select(Function(S) S.DataSourceName).ToArray())
    End Sub

    ' Custom reports: a report offers its data sources to the custom report designer; the bank
    ' payroll list's source gives each transfer with its bank and, for a transfer type other than
    ' all, a cash line for a payroll paid without transfer.
    <Fact>
    Public Sub Custom_bank_payroll_source_gives_transfers_and_cash_lines()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002")
        Dim Paid = PayrollRow("000001", "03/2024", "USD", 1000D)
        Paid.NetSalary = 900D
        Dim Cash = PayrollRow("000002", "03/2024", "USD", 1000D)
        ' 000001's net 900 is covered by its 900 transfer to First Bank. 000002 has no transfer,
        ' so under transfer type Transfer it comes back as a cash line with its 800 net and no
        ' bank or account.
        Cash.NetSalary = 800D
        Add(ConnStr,
            New Bank With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .BankCode = "B1", .BankName = "First Bank"},
            New BankBranch With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .BankBranchCode = "B1-01", .BankCode = "B1", .BankBranchName = "Downtown"},
            Paid, Cash,
            New MonthlyPayrollBankTransfer With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = "000001", .TransferID = 1,
                                                 .BankBranchCode = "B1-01", .BankAccountNumber = "ACC-1", .TransferAmount = 900D})
        Dim Report = Prepare(New BankPayrollListReport(ConnStr, SourceEnum.None))
        ChooseOther(Report, BankTransferTypeEnum.Transfer)
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        Dim Source = Assert.Single(Report.CustomDatasourceList)
        ' A new Stimulsoft report holds the source under the source's own name. The read below
        ' finds it only if that name is BankPayrollList.
        Dim Engine As New Stimulsoft.Report.StiReport()
        Engine.RegData(Source.DataSourceName, Source.DataSource)
        Dim Rows = Engine.GetRegisteredData("BankPayrollList").Cast(Of Raldano.Bayan.Business.Reports.Views.Custom.Payroll.BankPayrollList)()

        Assert.Equal("000001|First Bank|ACC-1|False|900 000002|||True|800", String.Join(" ", Rows.Select(Function(R) R.EmployeeNumber & "|" & R.BankName & "|" & R.AccountNumber & "|" & R.Cash & "|" & R.TransferAmount.ToString("0"))))
    End Sub

    ' Deductions: the year to date deduction gives, per employee of the pay month's payroll, the
    ' chosen deduction's employee and employer shares of the month and of the year up to it.
    <Fact>
    Public Sub YTD_deduction_gives_the_months_and_the_years_shares()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Dim Rows As New List(Of Object) From {
            New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "01/2024", .FirstDate = #1/1/2024#, .LastDate = #1/31/2024#, .StartDate = #1/1/2024#, .EndDate = #1/31/2024#},
            New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .FirstDate = #3/1/2024#, .LastDate = #3/31/2024#, .StartDate = #3/1/2024#, .EndDate = #3/31/2024#},
            PayrollRow("000001", "01/2024", "USD", 1000D), PayrollRow("000001", "03/2024", "USD", 1000D)}
        For Each PayMonth In {"01/2024", "03/2024"}
            Dim Line = DeductionRow("000001", PayMonth, "SSD", 30D)
            ' Each month's line is 30 from the employee and 60 from the employer. For March that
            ' gives 30 and 60 for the month, 60 and 120 for January plus March, and 180 in total.
            Line.CalculatedAmount = 30D : Line.EmployerShareAmount = 60D
            Rows.Add(Line)
        Next
        Add(ConnStr, Rows.ToArray())
        Dim Report = Prepare(New YTDDeductionReport(ConnStr, SourceEnum.None))
        ChooseSingle(Report, "Deduction", "SSD")
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        Dim Row = Assert.Single(RenderedRows(Of YTDDeductionView)(Report, "YTDDeductionView"))

        Assert.Equal("30|60|60|120|180", CDec(Row.EmployeeShare).ToString("0") & "|" & CDec(Row.EmployerShare).ToString("0") & "|" & CDec(Row.YearEmployeeShare).ToString("0") & "|" & CDec(Row.YearEmployerShare).ToString("0") & "|" & CDec(Row.TotalYearToDate).ToString("0"))
    End Sub

    ' Government forms: the ministry of labour list gives each employee with the occupation, the
    ' marital state named in the employee's gender and the latest degree held.
    <Fact>
    Public Sub MOL_list_gives_each_employee_with_the_latest_degree()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Using Cxt As New Raldano.Bayan.EntityFramework.BayanEntities(ConnStr)
            Dim E = Cxt.Set(Of Employee)().Single()
            ' The employee is made female, single and a cook. The female gender picks the
            ' MaritalStateNameF text "Single (f)".
            E.GenderCode = "F" : E.MaritalStateCode = "S" : E.OccupationCode = "CK"
            Cxt.SaveChanges()
        End Using
        Add(ConnStr,
            New Gender With {.ClusterCode = Cluster, .GenderCode = "F", .GenderName = "Female"},
            New MaritalState With {.ClusterCode = Cluster, .MaritalStateCode = "S", .MaritalStateNameM = "Single (m)", .MaritalStateNameF = "Single (f)"},
            New Occupation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .OccupationCode = "CK", .OccupationName = "Cook"},
            New Degree With {.ClusterCode = Cluster, .DegreeCode = "BA", .DegreeName = "Bachelor"},
            New Degree With {.ClusterCode = Cluster, .DegreeCode = "MA", .DegreeName = "Master"},
            New EmployeeDegree With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .DegreeYear = 2015, .DegreeCode = "MA"},
            New EmployeeDegree With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .DegreeYear = 2010, .DegreeCode = "BA"})
        Dim Report = Prepare(New MOLReport(ConnStr, SourceEnum.None))
        ChooseOther(Report, EmployeeStatus.ActiveEmployees)

        Dim Row = Assert.Single(RenderedRows(Of CustomMOLView)(Report, "CustomMOLView"))

        ' The 2015 Master is later than the 2010 Bachelor, so it is the degree expected.
        Assert.Equal("000001|Main|Cook|Female|Single (f)|Master", Row.EmployeeNumber & "|" & Row.PropertyName & "|" & Row.EmpJob & "|" & Row.GenderName & "|" & Row.MaritalStateName & "|" & Row.DegreeName)
    End Sub

    ' Audit logs: the employee transactions list each change logged in the period by the actions
    ' chosen, one line per changed field.
    <Fact>
    Public Sub Employee_transactions_list_each_changed_field_logged_in_the_period()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Add(ConnStr,
            New AuditLog With {.LogID = 1, .ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .ActionTypeCode = "U", .TableName = "Employees", .LogTime = #3/4/2024 10:00:00 AM#, .LoginName = "clerk"},
            New AuditLogDetail With {.LogID = 1, .FieldID = 1, .FieldOrder = 1, .FieldName = "Address", .FieldOldValue = "Old street", .FieldNewValue = "New street"},
            New AuditLogDetail With {.LogID = 1, .FieldID = 2, .FieldOrder = 2, .FieldName = "HomePhone", .FieldOldValue = "111", .FieldNewValue = "222"},
            New AuditLog With {.LogID = 2, .ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .ActionTypeCode = "I", .TableName = "EmployeeDependants", .LogTime = #3/5/2024 10:00:00 AM#, .LoginName = "clerk"},
            New AuditLog With {.LogID = 3, .ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .ActionTypeCode = "U", .TableName = "Employees", .LogTime = #4/2/2024 10:00:00 AM#, .LoginName = "clerk"})
        Dim Report = Prepare(New EmployeeTransactionsReport(ConnStr, SourceEnum.None))
        OfferList(Report, "Action", "U:Update")
        SetMonth(Report, "03/2024")

        Dim Rows = RenderedRows(Of Raldano.Bayan.Entities.Extensions.Views.Setup.General.AuditLog)(Report, "AuditLog")

        ' Only log 1 is expected. Log 2 is an insert, not the Update action offered, and log 3 is
        ' in April, outside March. Log 1's two changed fields give one line each.
        Assert.Equal("1|Address|Old street>New street 1|HomePhone|111>222", String.Join(" ", Rows.Select(Function(R) R.LogID & "|" & R.FieldName & "|" & R.FieldOldValue & ">" & R.FieldNewValue)))
    End Sub

    ' Key HR statistics: per month of the year to the pay month, the head count of each gender and
    ' its share of the month's head count.
    <Fact>
    Public Sub Key_HR_statistics_count_each_gender_per_month()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002")
        Using Cxt As New Raldano.Bayan.EntityFramework.BayanEntities(ConnStr)
            Cxt.Set(Of Employee)().Single(Function(E) E.EmployeeNumber = "000002").GenderCode = "F"
            Cxt.SaveChanges()
        End Using
        Add(ConnStr,
            New Gender With {.ClusterCode = Cluster, .GenderCode = "F", .GenderName = "Female"},
            New Gender With {.ClusterCode = Cluster, .GenderCode = "M", .GenderName = "Male"},
            New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "01/2024", .FirstDate = #1/1/2024#, .LastDate = #1/31/2024#, .StartDate = #1/1/2024#, .EndDate = #1/31/2024#},
            New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .FirstDate = #3/1/2024#, .LastDate = #3/31/2024#, .StartDate = #3/1/2024#, .EndDate = #3/31/2024#},
            PayrollRow("000001", "01/2024", "USD", 1000D), PayrollRow("000001", "03/2024", "USD", 1000D), PayrollRow("000002", "03/2024", "USD", 1000D))
        Dim Report = Prepare(New KeyHumanResourcesStatisticsReport(ConnStr))
        OfferList(Report, "VacationType", "SL:Sick leave")
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        Dim Rows = RenderedRows(Of KeyHumanResourcesStatisticsView)(Report, "KeyHumanResourcesStatisticsView").Where(Function(R) R.SubGroupCode = KeyHumanResourcesStatisticsReport.SubGroupName.ByGender)

        ' Only 000002 is female. January pays only 000001, so Female 0 and Male 1. March pays
        ' both, 1 each, and each is 50.0 % of the head count of 2. The sick leave type offered has
        ' no bearing on the gender rows checked.
        Assert.Equal("Female|0|1|50.0 % Male|1|1|50.0 %", String.Join(" ", Rows.Select(Function(R) R.Decription & "|" & R.JanuaryValue & "|" & R.MarchValue & "|" & R.MarchPercent)))
    End Sub

    ' Manning: per property chosen and unit, the head count paid in the pay month and in the year to
    ' date, each beside the year's budgeted count.
    <Fact>
    Public Sub Manning_gives_the_months_and_years_head_count_beside_the_budget()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002")
        Add(ConnStr,
            PayMonthRow("03/2024"),
            New Budget With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .BudgetYear = 2024, .UnitID = 1, .MaxCount = 3},
            PayrollRow("000001", "01/2024", "USD", 1000D), PayrollRow("000002", "01/2024", "USD", 1000D), PayrollRow("000001", "03/2024", "USD", 1000D),
            PayrollRow("000001", "04/2024", "USD", 1000D), PayrollRow("000002", "04/2024", "USD", 1000D))
        Dim Report = Prepare(New ManningReport(ConnStr, SourceEnum.None))
        OfferList(Report, "TheProperty", PropertyCode & ":Main")
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        Dim Rows = RenderedRows(Of ManningView)(Report, "ManningView")

        ' March pays only 000001, so this month's count is 1. January to March pays 000001 and
        ' 000002, counted once each as 2 even though there are three payroll rows. April's two
        ' rows come after the pay month. The budget of 3 comes from unit 1's 2024 line.
        Assert.Equal("Main|ThisMonth|ActualManning|1 Main|ThisMonth|BudgetedManning|3 Main|YTD|ActualManning|2 Main|YTD|BudgetedManning|3", String.Join(" ", Rows.Select(Function(R) R.PropertyName & "|" & R.RecordName & "|" & R.DetailName & "|" & R.Amount.ToString())))
    End Sub

    ' Salary review: per employee the last salary increase (old, new, amount) and, for an employee
    ' whose last increase or start was before the review year, the salary proposed at the percent asked.
    <Fact>
    Public Sub Salary_review_gives_the_last_increase_and_the_proposed_salary()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Using Cxt As New Raldano.Bayan.EntityFramework.BayanEntities(ConnStr)
            Cxt.Set(Of Employee)().Single().CurrentBasicSalary = 1200D
            Cxt.SaveChanges()
        End Using
        Add(ConnStr,
            PayMonthRow("03/2024"),
            New EmployeeMovement With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .MovementID = 1, .EmployeeNumber = "000001", .MovementDate = #6/1/2023#},
            New EmployeeMovementDetail With {.ClusterCode = Cluster, .MovementID = 1, .MovementTypeID = Raldano.Bayan.Entities.Extensions.Constants.MovementTypeEnum.SalaryChange},
            New EmployeeMovementIncreas With {.ClusterCode = Cluster, .MovementID = 1, .OldBasicSalary = 1000D, .IncreaseAmount = 200D, .NewBasicSalary = 1200D, .StartDate = #6/1/2023#})
        Dim Report = Prepare(New SalaryReviewReport(ConnStr, SourceEnum.None))
        ChooseSingle(Report, "Year", "2024")
        ChooseSingle(Report, "IncreasePercent", "5")

        Dim Row = Assert.Single(RenderedRows(Of SalaryReviewView)(Report, "SalaryReviewView"))

        ' The current salary is 1200. The last increase, dated June 2023, is before review year
        ' 2024, so the status is V and the proposed salary is 1200 × 1.05 = 1260.
        Assert.Equal("000001|1000|1200|200|V|1260", Row.EmployeeNumber & "|" & CDec(Row.PrevBasicSalary).ToString("0") & "|" & CDec(Row.NewBasicSalary).ToString("0") & "|" & CDec(Row.IncreaseAmount).ToString("0") & "|" & Row.RecStatus & "|" & CDec(Row.ProposedSalary).ToString("0"))
    End Sub

    ' Salary review: the last increase's percent is the increase over the salary before it.
    <Fact>
    Public Sub Salary_review_gives_the_last_increase_as_a_share_of_the_old_salary()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Using Cxt As New Raldano.Bayan.EntityFramework.BayanEntities(ConnStr)
            Cxt.Set(Of Employee)().Single().CurrentBasicSalary = 1100D
            Cxt.SaveChanges()
        End Using
        Add(ConnStr,
            PayMonthRow("03/2024"),
            New EmployeeMovement With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .MovementID = 1, .EmployeeNumber = "000001", .MovementDate = #6/1/2023#},
            New EmployeeMovementDetail With {.ClusterCode = Cluster, .MovementID = 1, .MovementTypeID = Raldano.Bayan.Entities.Extensions.Constants.MovementTypeEnum.SalaryChange},
            New EmployeeMovementIncreas With {.ClusterCode = Cluster, .MovementID = 1, .OldBasicSalary = 1000D, .IncreaseAmount = 100D, .NewBasicSalary = 1100D, .StartDate = #6/1/2023#})
        Dim Report = Prepare(New SalaryReviewReport(ConnStr, SourceEnum.None))
        ChooseSingle(Report, "Year", "2024")
        ChooseSingle(Report, "IncreasePercent", "5")

        Dim Row = Assert.Single(RenderedRows(Of SalaryReviewView)(Report, "SalaryReviewView"))

        ' An increase of 100 over the old 1000 gives 0.1, stored as a fraction rather than 10.
        Assert.Equal(0.1D, Row.LastSalaryIncreasePercent)
    End Sub

    ' Journal vouchers: the pay month's voucher lines of the chosen voucher type summed per currency,
    ' account and description, with the account's name.
    <Fact>
    Public Sub Journal_voucher_sums_the_chosen_types_lines_per_account()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002")
        Add(ConnStr,
            New BOAccount With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .AccountNumber = "5100", .AccountName = "Salaries"},
            New BOVoucherDetail With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .VoucherTypeCode = "1", .RecordNumber = 1, .EmployeeNumber = "000001", .AccountNumber = "5100", .CurrencyCode = "USD", .RecordDescription = "Basic", .DBAmount = 1000D},
            New BOVoucherDetail With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .VoucherTypeCode = "1", .RecordNumber = 2, .EmployeeNumber = "000002", .AccountNumber = "5100", .CurrencyCode = "USD", .RecordDescription = "Basic", .DBAmount = 1500D},
            New BOVoucherDetail With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .VoucherTypeCode = "1", .RecordNumber = 3, .EmployeeNumber = "000001", .AccountNumber = "2100", .CurrencyCode = "USD", .RecordDescription = "Net", .CRAmount = 2500D},
            New BOVoucherDetail With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .VoucherTypeCode = "2", .RecordNumber = 1, .EmployeeNumber = "000001", .AccountNumber = "5100", .CurrencyCode = "USD", .RecordDescription = "Basic", .DBAmount = 70D})
        Dim Report = Prepare(New JournalVoucherByAccountReport(ConnStr, SourceEnum.None))
        OfferList(Report, "VouchType", "1:Payroll")
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        Dim Rows = RenderedRows(Of JournalVoucherByAccountView)(Report, "JournalVoucherByAccountView")

        ' Only type 1 lines count. Account 5100 sums 1000 and 1500 to a 2500 debit. Account 2100
        ' has the 2500 credit and no BOAccount row, hence its empty name. The type 2 line of 70 is
        ' left out, and 2100 comes before 5100.
        Assert.Equal("2100||0|2500 5100|Salaries|2500|0", String.Join(" ", Rows.Select(Function(R) R.AccountNumber & "|" & R.AccountName & "|" & CDec(R.DBAmount).ToString("0") & "|" & CDec(R.CRAmount).ToString("0"))))
    End Sub

    ' Medical insurance: the membership list gives each insured member once alone or once per insured
    ' dependant, a spouse in the spouse columns and a child in the dependant columns.
    <Fact>
    Public Sub Medical_insurance_list_gives_each_member_with_the_insured_dependants()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002", "000003")
        Using Cxt As New Raldano.Bayan.EntityFramework.BayanEntities(ConnStr)
            For Each E In Cxt.Set(Of Employee)().Where(Function(X) X.EmployeeNumber <> "000003") : E.MIMember = True : Next
            Cxt.SaveChanges()
        End Using
        Add(ConnStr,
            New DependantType With {.ClusterCode = Cluster, .DependantTypeCode = "W", .DependantTypeName = "Wife", .DependantRelationCode = "S"},
            New DependantType With {.ClusterCode = Cluster, .DependantTypeCode = "C", .DependantTypeName = "Child", .DependantRelationCode = "C"},
            New EmployeeDependant With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .DependantNumber = 1, .DependantTypeCode = "W", .DependantName = "Lina", .BirthDate = #1/1/1992#, .MIBeneficiary = True},
            New EmployeeDependant With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .DependantNumber = 2, .DependantTypeCode = "C", .DependantName = "Sara", .BirthDate = #5/1/2015#, .MIBeneficiary = True},
            New EmployeeDependant With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000001", .DependantNumber = 3, .DependantTypeCode = "C", .DependantName = "Omar", .BirthDate = #5/1/2016#},
            New EmployeeDependant With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .EmployeeNumber = "000003", .DependantNumber = 1, .DependantTypeCode = "C", .DependantName = "Hadi", .BirthDate = #5/1/2016#, .MIBeneficiary = True})
        Dim Report = Prepare(New MedicalInsuranceMemberShipListReport(ConnStr, SourceEnum.None))
        ChooseOther(Report, EmployeeStatus.ActiveEmployees)

        Dim Rows = RenderedRows(Of MedicalInsuranceMemberShipListView)(Report, "MedicalInsuranceMemberShipListView")

        ' 000003 is not a member, so its dependant Hadi is left out. 000001's wife Lina (relation
        ' S) fills the spouse column and child Sara the dependant column, on separate rows. Omar
        ' is not a beneficiary. 000002 has no dependants and gets one row alone.
        Assert.Equal("000001|Lina| 000001||Sara 000002||", String.Join(" ", Rows.Select(Function(R) R.EmployeeNumber & "|" & R.SpouseName & "|" & R.DependantName)))
    End Sub

    ' Letters: the salary transfer letter gives the basic details (occupation, grade, unit) of each
    ' employee the session selected.
    <Fact>
    Public Sub Salary_transfer_letters_give_the_selected_employees_details()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002")
        Using Cxt As New Raldano.Bayan.EntityFramework.BayanEntities(ConnStr)
            For Each E In Cxt.Set(Of Employee)() : E.OccupationCode = "CK" : E.GradeCode = "G1" : Next
            Cxt.SaveChanges()
        End Using
        Add(ConnStr,
            New Occupation With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .OccupationCode = "CK", .OccupationName = "Cook"},
            New Grade With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .GradeCode = "G1", .GradeName = "Grade one"},
            New EmployeesArray With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .SessionID = Session, .EmployeeNumber = "000002"})
        Dim Report = Prepare(New SalariesTransferReport(ConnStr, SourceEnum.None))

        Dim Row = Assert.Single(RenderedRows(Of Raldano.Bayan.Business.Reports.Views.BuiltIn.HR.Employee)(Report, "Employee"))

        Assert.Equal("000002|Employee 000002|Cook|Grade one|Front Office", Row.EmployeeNumber & "|" & Row.EmployeeFullName & "|" & Row.OccupationName & "|" & Row.GradeName & "|" & Row.EmployeeUnitName)
    End Sub

    ' Manning honours the report's filter: an employee the session did not select is not counted,
    ' in the pay month nor in the year to date.
    <Fact>
    Public Sub Manning_counts_only_the_payrolls_of_the_filter()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001", "000002")
        Add(ConnStr,
            PayMonthRow("03/2024"),
            PayrollRow("000001", "01/2024", "USD", 1000D), PayrollRow("000002", "01/2024", "USD", 1000D),
            PayrollRow("000001", "03/2024", "USD", 1000D), PayrollRow("000002", "03/2024", "USD", 1000D),
            New EmployeesArray With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .SessionID = Session, .EmployeeNumber = "000001"})
        Dim Report = Prepare(New ManningReport(ConnStr, SourceEnum.None))
        OfferList(Report, "TheProperty", PropertyCode & ":Main")
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        Dim Rows = RenderedRows(Of ManningView)(Report, "ManningView").Where(Function(R) R.DetailName = "ActualManning")

        Assert.Equal("ThisMonth|1 YTD|1", String.Join(" ", Rows.Select(Function(R) R.RecordName & "|" & R.Amount.ToString())))
    End Sub

    ' The income tax statement of a pay month sums the year only up to that month.
    <Fact>
    Public Sub PNA_tax_statement_leaves_out_the_months_after_the_pay_month()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Add(ConnStr, PayrollRow("000001", "03/2024", "USD", 1200D), PayrollRow("000001", "04/2024", "USD", 5000D))
        Dim Report = Prepare(New PNATaxReport(ConnStr, SourceEnum.None))
        SetDate(Report, DateSelectionEnum.PayMonth, "03/2024")

        Dim Row = Assert.Single(RenderedRows(Of PNAIncomTaxView)(Report, "PNAIncomTaxView"))

        ' April's 5000 comes after the pay month and is not summed, leaving a gross of 1200 and a
        ' tax of 120, a tenth of it.
        Assert.Equal("1200|120", CDec(Row.GrossSalary).ToString("0") & "|" & CDec(Row.IncomeTax).ToString("0"))
    End Sub

    ' Monthly working days: the date the filter page offers, filled in, gives each payroll of that pay
    ' month with its working days and actual basic salary, and their sums over the year to that month.
    <Fact>
    Public Sub Monthly_working_days_give_the_months_and_the_years_days()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001")
        Dim January = PayrollRow("000001", "01/2024", "USD", 1000D)
        January.ActualBasicSalary = 1000D : January.WorkingDays = 31D
        Dim March = PayrollRow("000001", "03/2024", "USD", 1000D)
        March.ActualBasicSalary = 900D : March.WorkingDays = 27D
        Add(ConnStr, January, March)
        Dim Report = Prepare(New MonthlyWorkingDaysReport(ConnStr, SourceEnum.None))
        ' The pay month is typed into the single date selection, as in the free selection test.
        Report.FilterCriteiraObj.DateSelectionList.Single().Value = "03/2024"

        Dim Row = Assert.Single(RenderedRows(Of MonthlyWorkingDaysView)(Report, "MonthlyWorkingDaysView"))

        ' March gives 27 working days and an actual basic salary of 900. The year to March sums 31
        ' + 27 = 58 days and 1000 + 900 = 1900.
        Assert.Equal("27|900|58|1900", Row.WorkingDays.ToString("0") & "|" & Row.ActualBasicSalary.ToString("0") & "|" & Row.YearWoringDays.ToString("0") & "|" & Row.YearActualBasicSalary.ToString("0"))
    End Sub

End Class
