Imports Raldano.Daltedex.Entities
Imports Xunit
Imports PRService = Raldano.Daltedex.Business.PR.PR

''' <summary>
''' The payroll jobs through the Daltedex PR service. The operations that start a whole month's
''' calculation (StartPayrollCalculation, RequestPayrollCalculation) have no body and no caller;
''' an employee's payroll is calculated by
''' PrepareEmployeeTerminationCalculation and StartEmployeeTerminationCalculation.
''' </summary>
Public Class PRTests

    ''' <summary>
    ''' xUnit constructs the class anew for each test, so each test seeds and calculates against its
    ''' own store.
    ''' </summary>
    Private ReadOnly ConnStr As String = TestData.NewConnectionString()
    Private Const C As String = TestData.Cluster, P As String = TestData.PropertyCode, E As String = TestData.EmployeeNumber

    Public Sub New()
        TestData.SeedPropertyAndEmployee(ConnStr)
        ' Makes the seeded employee monthly-paid and terminated (state T) on the last day of pay
        ' month 01/2024. It also makes the employee subject to income tax and fills in occupation,
        ' grade and unit.
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            Dim Employee = Cxt.Set(Of Employee)().Single()
            Employee.EmployeeTypeCode = "M"
            Employee.EmployeeStateCode = "T"
            Employee.TerminationDate = #1/31/2024#
            Employee.DeductIncomeTax = True
            Employee.OccupationCode = "OC1"
            Employee.GradeCode = "G1"
            Employee.UnitID = 1
            Cxt.SaveChanges()
        End Using
        ' Seeds one row for each setup area. Most carry only their keys. It also adds a housing
        ' allowance of 300 for the employee and a recurring union deduction of 50.
        TestData.Add(ConnStr,
            New Currency With {.ClusterCode = C, .CurrencyCode = "USD", .CurrencyDecimals = 2},
            New PropertyCurrency With {.ClusterCode = C, .PropertyCode = P, .CurrencyCode = "USD", .ExchangeRate = 1},
            New PaymentDuration With {.ClusterCode = C, .PaymentDurationCode = "M", .PaymentDurationName = "Monthly"},
            New EmployeeType With {.ClusterCode = C, .PropertyCode = P, .EmployeeTypeCode = "M", .PaymentDurationCode = "M"},
            New MainSetup With {.ClusterCode = C, .PropertyCode = P, .MonthDaysModeCode = "1", .PayrollCalculationModeID = 1},
            New HRSetup With {.ClusterCode = C, .PropertyCode = P},
            New PayrollSetup With {.ClusterCode = C, .PropertyCode = P, .MasterCurrencyCode = "USD"},
            New ServiceChargeSetup With {.ClusterCode = C, .PropertyCode = P},
            New BonusSalarySetup With {.ClusterCode = C, .PropertyCode = P},
            New TicketSetup With {.ClusterCode = C, .PropertyCode = P},
            New AttendanceSetup With {.ClusterCode = C, .PropertyCode = P},
            New SocialSecuritySetup With {.ClusterCode = C, .PropertyCode = P},
            New IncomeTaxSetup With {.ClusterCode = C, .PropertyCode = P},
            New IndemnitySetup With {.ClusterCode = C, .PropertyCode = P},
            New MedicalInsuranceSetup With {.ClusterCode = C, .PropertyCode = P},
            New Allowance With {.ClusterCode = C, .PropertyCode = P, .AllowanceCode = "HSG", .AllowanceName = "Housing"},
            New EmployeeAllowance With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .AllowanceCode = "HSG", .AllowanceAmount = 300D, .StartDate = #1/1/2020#},
            New Deduction With {.ClusterCode = C, .PropertyCode = P, .DeductionCode = "UNI", .DeductionName = "Union", .Recurring = True},
            New EmployeeDeduction With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .DeductionCode = "UNI", .DeductionAmount = 50D})
        ' The significant allowances and deductions the calculation looks up by key, each mapped to its own code.
        For Each Key In {"BSD", "OVT", "RTX", "RSS", "TOT"}
            ' Key and allowance code are the same and non-recurring, so a test can find a
            ' significant line by its key, as with IND further down.
            TestData.Add(ConnStr, New Allowance With {.ClusterCode = C, .PropertyCode = P, .AllowanceCode = Key, .AllowanceName = Key, .Recurring = False},
                         New PropertySignificantAllowance With {.ClusterCode = C, .PropertyCode = P, .AllowanceKey = Key, .AllowanceCode = Key})
        Next
        ' Deductions are mapped the same way. The tests find social security under SSD and income
        ' tax under TAX.
        For Each Key In {"BSD", "ADV", "CLD", "MDI", "SSD", "TAX"}
            TestData.Add(ConnStr, New Deduction With {.ClusterCode = C, .PropertyCode = P, .DeductionCode = Key, .DeductionName = Key, .Recurring = False},
                         New PropertySignificantDeduction With {.ClusterCode = C, .PropertyCode = P, .DeductionKey = Key, .DeductionCode = Key})
        Next
    End Sub

    ''' <summary>
    ''' Returns the employee's stored payroll row after a full calculation of 01/2024. A
    ''' PayrollCalculationException is rethrown as a plain Exception whose message joins MethodName
    ''' and ExceptionMessage, so a failed test shows where the calculation stopped.
    ''' </summary>
    Private Function Calculate(Optional Number As String = E, Optional CalculateSocialSecuritySalary As Boolean = False) As MonthlyPayroll
        Try
            Return Calculate0(Number, CalculateSocialSecuritySalary)
        Catch Ex As Raldano.Daltedex.Entities.Extensions.PayrollCalculationException
            Throw New Exception(Ex.MethodName & ": " & Ex.ExceptionMessage)
        End Try
    End Function

    ''' <summary>
    ''' Prepare runs before Start for the same month and employee. Each step, and the final read,
    ''' uses a fresh PRService over the same connection string.
    ''' </summary>
    Private Function Calculate0(Number As String, CalculateSocialSecuritySalary As Boolean) As MonthlyPayroll
        Dim Service As New PRService(ConnStr)
        Service.PrepareEmployeeTerminationCalculation(C, P, "01/2024", Number)
        Service = New PRService(ConnStr)
        ' Passes an empty accrual payment list and Nothing. The last argument lets a test ask for
        ' the social security salary to be worked out.
        Service.StartEmployeeTerminationCalculation(C, P, "01/2024", Number, New List(Of Raldano.Daltedex.Entities.Extensions.Views.Payroll.Sheets.AccuralPayment), Nothing, False, True, CalculateSocialSecuritySalary)
        Return New PRService(ConnStr).GetEmployeeMonthlyPayroll(C, P, "01/2024", Number)
    End Function

    <Fact>
    Public Sub StartEmployeeTerminationCalculation_pays_the_salary_and_enters_the_recurring_allowances_and_deductions()
        ' The basic salary, the housing 300 and the recurring union deduction 50 must all reach
        ' the stored payroll.
        Dim Payroll = Calculate()
        Assert.True(Payroll.Calculated)
        Assert.Equal(1000D, Payroll.DueSalary)
        Dim Allowances = TestData.Stored(Of MonthlyPayrollAllowance)(ConnStr)
        ' Both the entered amount and the total of the housing line are expected to be the full
        ' 300.
        Assert.Equal(300D, Allowances.Single(Function(A) A.AllowanceCode = "HSG").OriginalAmount)
        Assert.Equal(300D, Allowances.Single(Function(A) A.AllowanceCode = "HSG").TotalAmount)
        Dim Deductions = TestData.Stored(Of MonthlyPayrollDeduction)(ConnStr)
        Assert.Equal(50D, Deductions.Single(Function(D) D.DeductionCode = "UNI").TotalAmount)
    End Sub

    <Fact>
    Public Sub StartEmployeeTerminationCalculation_of_a_second_employee_keeps_the_lines_of_the_first()
        ' Adds a second terminated employee in the same month with a salary of 800. The next
        ' statement gives him a housing allowance of 200 and his own termination record.
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            Dim First = Cxt.Set(Of Employee)().Single()
            Cxt.Set(Of Employee)().Add(New Employee With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = "000002", .EmployeeTypeCode = "M", .EmployeeStateCode = "T",
                                                          .TerminationDate = #1/31/2024#, .DeductIncomeTax = True, .OccupationCode = "OC1", .GradeCode = "G1", .UnitID = 1,
                                                          .GenderCode = "M", .CurrencyCode = "USD", .StartDate = First.StartDate, .BirthDate = First.BirthDate, .CurrentBasicSalary = 800D})
            Cxt.SaveChanges()
        End Using
        TestData.Add(ConnStr, New EmployeeAllowance With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = "000002", .AllowanceCode = "HSG", .AllowanceAmount = 200D, .StartDate = #1/1/2020#},
                     New CareerTermination With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = "000002", .MovementDate = #1/31/2024#, .PayMonth = "01/2024"})
        ' Income tax and social security are switched on before either calculation runs. This also
        ' adds E's termination record.
        SeedTaxAndSocialSecurity()
        ' E is calculated first. The second calculation must leave E's lines as they are, so E
        ' keeps housing 300 and union 50 while 000002 gets his own housing 200.
        Calculate()
        Assert.True(Calculate("000002").Calculated)
        Assert.Equal(300D, TestData.Stored(Of MonthlyPayrollAllowance)(ConnStr).Single(Function(A) A.EmployeeNumber = E AndAlso A.AllowanceCode = "HSG").TotalAmount)
        Assert.Equal(50D, TestData.Stored(Of MonthlyPayrollDeduction)(ConnStr).Single(Function(D) D.EmployeeNumber = E AndAlso D.DeductionCode = "UNI").TotalAmount)
        Assert.Equal(200D, TestData.Stored(Of MonthlyPayrollAllowance)(ConnStr).Single(Function(A) A.EmployeeNumber = "000002" AndAlso A.AllowanceCode = "HSG").TotalAmount)
    End Sub

    <Fact>
    Public Sub PrepareEmployeeTerminationCalculation_applies_the_months_new_ticket_entitlement()
        ' A ticket-entitlement movement (detail type 8), dated inside 01/2024, changes the
        ' employee from no ticket entitlement to one ticket every 12 months.
        TestData.Add(ConnStr, New EmployeeMovement With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .MovementID = 1, .MovementDate = #1/10/2024#, .PayMonth = "01/2024"},
                     New EmployeeMovementDetail With {.ClusterCode = C, .MovementID = 1, .MovementTypeID = 8},
                     New EmployeeMovementTicketEntitlement With {.ClusterCode = C, .PropertyCode = P, .MovementID = 1, .StartDate = #1/10/2024#, .OldTicketEntitlement = False,
                                                                 .NewTicketEntitlement = True, .NewMonthsPerTicketEntitlement = 12})

        Calculate()

        ' Read back after the calculation: the employee must now have TicketEntitlement set and 12
        ' months per ticket.
        Dim Employee = TestData.Stored(Of Employee)(ConnStr).Single(Function(X) X.EmployeeNumber = E)
        Assert.True(Employee.TicketEntitlement)
        Assert.Equal(12, Employee.MonthsPerTicketEntitlement)
    End Sub

    <Fact>
    Public Sub StartEmployeeTerminationCalculation_is_refused_while_a_significant_allowance_is_unmapped()
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            ' Removes the property's mapping of OVT while keeping OVT in the cluster's list of
            ' significant allowances. This leaves a known key with no code.
            Cxt.Set(Of PropertySignificantAllowance)().Remove(Cxt.Set(Of PropertySignificantAllowance)().Single(Function(A) A.AllowanceKey = "OVT"))
            Cxt.Set(Of SignificantAllowance)().Add(New SignificantAllowance With {.ClusterCode = C, .AllowanceKey = "OVT", .AllowanceDescription = "Overtime"})
            Cxt.SaveChanges()
        End Using
        Dim Service As New PRService(ConnStr)
        ' Preparation goes through. Only Start is expected to be refused.
        Service.PrepareEmployeeTerminationCalculation(C, P, "01/2024", E)
        Assert.Throws(Of Raldano.Daltedex.Entities.Extensions.UnMappedSignificantData)(
            Sub() Service.StartEmployeeTerminationCalculation(C, P, "01/2024", E, New List(Of Raldano.Daltedex.Entities.Extensions.Views.Payroll.Sheets.AccuralPayment), Nothing, False, True, False))
        ' The refusal leaves the payroll row uncalculated. GetValueOrDefault reads a Nothing flag
        ' as False.
        Assert.False(New PRService(ConnStr).GetEmployeeMonthlyPayroll(C, P, "01/2024", E).Calculated.GetValueOrDefault)
    End Sub

    ''' <summary>Income tax and social security in use, with their slices and share rule.</summary>
    Private Sub SeedTaxAndSocialSecurity()
        ' Makes E a social security member on a salary of 1000 and places the property in country
        ' JO. It turns on income tax, rounded to 2 decimals, and social security, with a minimum
        ' of 15 working days for its deduction.
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            Dim Employee = Cxt.Set(Of Employee)().Single(Function(X) X.EmployeeNumber = E)
            Employee.SSMember = True
            Employee.SSSalary = 1000D
            Cxt.Set(Of [Property])().Single().CountryCode = "JO"
            Cxt.Set(Of IncomeTaxSetup)().Single().UseIncomeTax = True
            Cxt.Set(Of IncomeTaxSetup)().Single().TaxRoundingDecimals = 2
            Cxt.Set(Of SocialSecuritySetup)().Single().UseSocialSecurity = True
            Cxt.Set(Of SocialSecuritySetup)().Single().DeductionMinimumWorkingDays = 15
            Cxt.SaveChanges()
        End Using
        ' Yearly slices: the first 6000 free, the rest at 10%; social security 7% of the employee, 12% of the employer.
        TestData.Add(ConnStr, New Country With {.ClusterCode = C, .CountryCode = "JO", .CountryName = "Jordan", .LocalCurrencyCode = "USD"},
                     New CareerTermination With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .MovementDate = #1/31/2024#, .PayMonth = "01/2024"},
                     New IncomeTaxSlice With {.ClusterCode = C, .PropertyCode = P, .SliceNumber = 1, .SliceAmount = 6000D, .TaxPercent = 0D},
                     New IncomeTaxSlice With {.ClusterCode = C, .PropertyCode = P, .SliceNumber = 2, .SliceAmount = 1000000D, .TaxPercent = 10D},
                     New SSShareRule With {.ClusterCode = C, .PropertyCode = P, .RuleNumber = 1, .ShareTypeCode = 1, .EmployeeSharePercent = 7D, .EmployerSharePercent = 12D})
    End Sub

    <Fact>
    Public Sub StartEmployeeTerminationCalculation_deducts_social_security_and_income_tax_by_their_rules()
        ' Worked numbers: social security is 7% x 1000 = 70 from the employee and 12% x 1000 = 120
        ' from the employer. Income tax 50 equals 12 x 1000 = 12000 a year, less the free 6000, at
        ' 10% = 600, over 12 months.
        SeedTaxAndSocialSecurity()
        Dim Payroll = Calculate()
        Dim Deductions = TestData.Stored(Of MonthlyPayrollDeduction)(ConnStr)
        Dim SocialSecurity = Deductions.Single(Function(D) D.DeductionCode = "SSD")
        Assert.Equal(70D, SocialSecurity.TotalAmount)
        Assert.Equal(120D, SocialSecurity.EmployerShareAmount)
        ' The TAX line's total must equal the IncomeTax held on the payroll row.
        Assert.Equal(Payroll.IncomeTax, Deductions.Single(Function(D) D.DeductionCode = "TAX").TotalAmount)
        Assert.Equal(50D, Payroll.IncomeTax)
    End Sub

    <Fact>
    Public Sub StartEmployeeTerminationCalculation_works_out_the_social_security_salary_from_the_months_payroll()
        SeedTaxAndSocialSecurity()
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            ' Once the salary is worked out from the month's payroll, the stored 800 must not be
            ' used: 7% of 800 would give 56, not the 70 asserted.
            Cxt.Set(Of SocialSecuritySetup)().Single().SalaryCalculationBasedOnMonthlyPayrollCalculation = True
            Cxt.Set(Of Employee)().Single(Function(X) X.EmployeeNumber = E).SSSalary = 800D
            Cxt.SaveChanges()
        End Using
        ' The stored 800 is replaced by the month's basic 1000 (no allowance is included in social security).
        Assert.True(Calculate(CalculateSocialSecuritySalary:=True).Calculated)
        ' The recalculated social security salary of 1000 is written back to the employee.
        Assert.Equal(1000D, TestData.Stored(Of Employee)(ConnStr).Single(Function(X) X.EmployeeNumber = E).SSSalary)
        Assert.Equal(70D, TestData.Stored(Of MonthlyPayrollDeduction)(ConnStr).Single(Function(D) D.DeductionCode = "SSD").TotalAmount)
    End Sub

    <Fact>
    Public Sub StartEmployeeTerminationCalculation_gives_each_social_security_share_detail_its_own_shares()
        SeedTaxAndSocialSecurity()
        ' A second share type: 1% of the employee, 2% of the employer.
        TestData.Add(ConnStr, New SSShareRule With {.ClusterCode = C, .PropertyCode = P, .RuleNumber = 2, .ShareTypeCode = 2, .EmployeeSharePercent = 1D, .EmployerSharePercent = 2D})
        ' Each share type gets its own detail row. Type 1 gives 70 and 120 of the 1000 salary, and
        ' type 2 gives 1% = 10 and 2% = 20.
        Calculate()
        Dim Details = TestData.Stored(Of MonthlyPayrollSSShareDetail)(ConnStr).OrderBy(Function(D) D.ShareTypeCode).ToList
        Assert.Equal({70D, 10D}, Details.Select(Function(D) D.EmployeeShareAmount.Value))
        Assert.Equal({120D, 20D}, Details.Select(Function(D) D.EmployerShareAmount.Value))
    End Sub

    <Fact>
    Public Sub StartEmployeeTerminationCalculation_exempts_a_property_allowance_that_pays_for_no_dependants()
        SeedTaxAndSocialSecurity()
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            ' Sets the setup's included-allowance rule number to 5, the same TaxRuleNumber carried
            ' by the transport allowance below.
            Cxt.Set(Of IncomeTaxSetup)().Single().Rule1409IncludedAllowanceRuleNumber = 5
            Cxt.SaveChanges()
        End Using
        ' Transport 100 for every employee of the property, wholly exempt by rule 5 (no cap set).
        TestData.Add(ConnStr, New Allowance With {.ClusterCode = C, .PropertyCode = P, .AllowanceCode = "TRN", .AllowanceName = "Transport", .TaxRuleNumber = 5},
                     New PropertyAllowance With {.ClusterCode = C, .PropertyCode = P, .RuleNumber = 1, .AllowanceCode = "TRN", .AllowanceAmount = 100D, .StartDate = #1/1/2020#},
                     New IncomeTaxExemptionType With {.ClusterCode = C, .ExemptionTypeID = 1, .ExemptionTypeName = "Allowances"})
        ' The property-wide transport allowance of 100 is paid in full. The tax calculation
        ' records an exemption row (type E) of -100 for it, the whole amount, because no cap is
        ' set.
        Assert.True(Calculate().Calculated)
        Assert.Equal(100D, TestData.Stored(Of MonthlyPayrollAllowance)(ConnStr).Single(Function(A) A.AllowanceCode = "TRN").TotalAmount)
        Assert.Equal(-100D, TestData.Stored(Of MonthlyPayrollTaxCalculation)(ConnStr).Single(Function(T) T.RecordType = "E" AndAlso T.AllowanceCode = "TRN").ExemptionAmount)
    End Sub

    <Fact>
    Public Sub StartEmployeeTerminationCalculation_zeroes_the_vacation_balance()
        ' A credit of 10 days of annual leave, unpaid at termination.
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "AN", .VacationTypeName = "Annual"},
                     New EmployeeVacation With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .VacationTypeCode = "AN", .AdjustmentFlag = "C",
                                                .StartDate = #1/1/2024#, .VacationDays = 10D, .Credit = True, .AddedBySystem = True})
        ' Termination is expected to add a flag-H row of -10 against the 10-day credit, so the AN
        ' balance sums to 0.
        Calculate()
        Dim Vacations = TestData.Stored(Of EmployeeVacation)(ConnStr).Where(Function(V) V.VacationTypeCode = "AN").ToList
        Assert.Equal(-10D, Vacations.Single(Function(V) V.AdjustmentFlag = "H").VacationDays)
        Assert.Equal(0D, Vacations.Sum(Function(V) V.VacationDays))
    End Sub

    <Fact>
    Public Sub StartEmployeeTerminationCalculation_takes_a_fund_without_minimum_days_for_the_employees_deduction_days()
        ' A provident fund of 25 a month from the employee and 40 from the employer, with no minimum
        ' days: its deduction carries the employee's 31 days of January.
        TestData.Add(ConnStr, New Deduction With {.ClusterCode = C, .PropertyCode = P, .DeductionCode = "PF", .DeductionName = "Provident fund"},
                     New Fund With {.ClusterCode = C, .PropertyCode = P, .FundCode = "PF", .FundName = "Provident fund", .DeductionCode = "PF", .EmployeeShare = 25D, .EmployerShare = 40D},
                     New FundEmployeeType With {.ClusterCode = C, .PropertyCode = P, .FundCode = "PF", .EmployeeTypeCode = "M"})
        ' With no minimum days, the fund line covers all 31 days of January at the full shares.
        ' The employee's 25 is the deduction total and 40 is the employer share.
        Calculate()
        Dim Line = TestData.Stored(Of MonthlyPayrollDeduction)(ConnStr).Single(Function(D) D.DeductionCode = "PF")
        Assert.Equal({25D, 40D, 31D}, {Line.TotalAmount.Value, Line.EmployerShareAmount.Value, Line.DeductionDays.Value})
    End Sub

    ''' <summary>30 days a year for an eligible employee, in service from 1/1/2020 to 31/1/2024 (1492 days).</summary>
    Private Sub SeedIndemnity()
        ' Month-days mode 1 is the mode MainSetup uses. Indemnity rule 1 gives 30 days per year
        ' with factor 1, and IND is mapped as the indemnity's significant allowance.
        TestData.Add(ConnStr, New MonthDaysMode With {.ClusterCode = C, .MonthDaysModeCode = "1", .MonthDaysModeName = "Calendar days"},
                     New IndemnityRule With {.ClusterCode = C, .PropertyCode = P, .RuleNumber = 1, .ServiceYears = 5D, .IndemnityDaysPerYear = 30, .VoluntaryTerminationFactor = 1D},
                     New Allowance With {.ClusterCode = C, .PropertyCode = P, .AllowanceCode = "IND", .AllowanceName = "Indemnity"},
                     New PropertySignificantAllowance With {.ClusterCode = C, .PropertyCode = P, .AllowanceKey = "IND", .AllowanceCode = "IND"})
        ' Flags the employee as eligible for indemnity.
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            Cxt.Set(Of Employee)().Single().EligibleForIndemnity = True
            Cxt.SaveChanges()
        End Using
    End Sub

    <Fact>
    Public Sub StartEmployeeTerminationCalculation_pays_the_indemnity_of_a_setup_without_a_maximum_payment()
        ' The line's 1492 days count from the start date through the termination date, inclusive:
        ' 366 + 365 + 365 + 365 + 31 = 1492.
        SeedIndemnity()
        Calculate()
        Dim Line = TestData.Stored(Of MonthlyPayrollAllowance)(ConnStr).Single(Function(A) A.AllowanceCode = "IND")
        Assert.Equal(1492D, Line.AllowanceDays)
        ' Only a positive amount is asserted here, not its exact value.
        Assert.True(Line.CalculatedAmount > 0D)
    End Sub

    <Fact>
    Public Sub CalculateIndemnity_gives_its_caller_the_indemnity_days_the_service_days_and_the_days_of_the_indemnity_line()
        SeedIndemnity()
        Calculate()
        ' Filled in by CalculateIndemnity through its ByRef parameters.
        Dim Days, PeriodDays, DaysAffectingIndemnity As Decimal
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            ' Calls CalculateIndemnity directly on the rows the full calculation left behind.
            ' These are the employee, the month's payroll row and PayrollMonth, all indemnity
            ' rules, the setup and the IND allowance.
            Call New PRService(ConnStr).CalculateIndemnity(Cxt.Set(Of Employee)().Single(), Cxt.Set(Of MonthlyPayroll)().Single(), Cxt.Set(Of PayrollMonth)().Single(), Cxt.Set(Of IndemnityRule)(),
                                                           Cxt.Set(Of IndemnitySetup)().Single(), Cxt.Set(Of Allowance)().Single(Function(A) A.AllowanceCode = "IND"), True, Days, PeriodDays, DaysAffectingIndemnity, False)
        End Using
        ' 122.63 indemnity days = 1492 service days / 365 x 30 days per year, that is 4.0877 years
        ' x 30. Both the service days and the days affecting indemnity are the full 1492.
        Assert.Equal({122.63D, 1492D, 1492D}, {Math.Round(Days, 2), PeriodDays, DaysAffectingIndemnity})
    End Sub

    <Fact>
    Public Sub StartEmployeeTerminationCalculation_of_an_employee_without_a_basic_salary_pays_his_allowances()
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            ' Without a basic salary, the 10%-of-basic cost-of-living allowance has no base. The
            ' calculation must still complete and pay the housing 300.
            Cxt.Set(Of Employee)().Single().CurrentBasicSalary = Nothing
            Cxt.SaveChanges()
        End Using
        ' Cost of living, 10% of the basic salary for every employee of the property.
        TestData.Add(ConnStr, New Allowance With {.ClusterCode = C, .PropertyCode = P, .AllowanceCode = "COL", .AllowanceName = "Cost of living"},
                     New PropertyAllowance With {.ClusterCode = C, .PropertyCode = P, .RuleNumber = 1, .AllowanceCode = "COL", .PercentOfBasic = True, .AllowanceAmount = 10D, .StartDate = #1/1/2020#})
        Assert.True(Calculate().Calculated)
        Assert.Equal(300D, TestData.Stored(Of MonthlyPayrollAllowance)(ConnStr).Single(Function(A) A.AllowanceCode = "HSG").TotalAmount)
    End Sub

    ''' <summary>December 2023's system overtime credit of 1 day stays when January's calculation rebuilds January's.</summary>
    <Fact>
    Public Sub StartEmployeeTerminationCalculation_keeps_the_earlier_months_overtime_credit()
        ' Overtime credits are kept under vacation type OT, as in the overtime sheet tests.
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            Cxt.Set(Of AttendanceSetup)().Single().OvertimeVacationTypeCode = "OT"
            Cxt.Set(Of AttendanceSetup)().Single().AccruedMultipleVacationTypeCode = "OT"
            Cxt.SaveChanges()
        End Using
        ' Adds a system-made flag-T credit of 1 day, dated in the month before 01/2024.
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "OT", .VacationTypeName = "Overtime days"},
                     New EmployeeVacation With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .VacationTypeCode = "OT", .AdjustmentFlag = "T",
                                                .StartDate = #12/31/2023#, .VacationDays = 1D, .Credit = True, .AddedBySystem = True})
        ' Calculating January may rebuild January's own overtime credits, but the earlier month's
        ' row must keep its 1 day.
        Calculate()
        Assert.Equal(1D, TestData.Stored(Of EmployeeVacation)(ConnStr).Single(Function(V) V.AdjustmentFlag = "T" AndAlso V.StartDate = #12/31/2023#).VacationDays)
    End Sub

End Class
