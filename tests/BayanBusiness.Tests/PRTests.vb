Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Xunit

''' <summary>
''' Bayan payroll through the PR service on the SQLite stand-in: employee 000002 earns 1000 a
''' month, with a housing allowance of 200 and a deduction of 50.
''' </summary>
Public Class PRTests

    ''' <summary>
    ''' Runs the payroll service end to end on a SQLite database. The constructor seeds a property
    ''' and employee 000002 with payroll setup, a taxable housing allowance of 200 and a recurring
    ''' club deduction of 50; each test then adds its own setup, runs Calculate, and checks the
    ''' saved payroll, vouchers or months. Calculate drives the month through the service interface
    ''' in the order prepare, start, update, and returns the first listed employee's payroll with
    ''' its lines loaded. CreateVoucher builds on Calculate to post the month's voucher, and AddFund
    ''' adds a fund with its deduction. xUnit makes a new instance for each test, so this
    ''' initializer gives every test its own new database and the constructor seeds it afresh.
    ''' </summary>
    Private ReadOnly ConnStr As String = TestData.NewConnectionString()

    Public Sub New()
        TestData.SeedProperty(ConnStr)
        TestData.SeedEmployee(ConnStr, "000002")
        TestData.SeedPayrollSetup(ConnStr)
        TestData.Add(ConnStr, New Allowance With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .AllowanceCode = "HA", .AllowanceName = "Housing", .Taxable = True, .IncludedInSocialSecurity = True},
                     New Deduction With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .DeductionCode = "CL", .DeductionName = "Club", .Recurring = True, .ActiveRecurring = True},
                     New EmployeeAllowance With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .AllowanceCode = "HA", .AllowanceAmount = 200D, .StartDate = #1/1/2024#},
                     New EmployeeDeduction With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .DeductionCode = "CL", .DeductionAmount = 50D, .StartDate = #1/1/2024#})
    End Sub

    ''' <summary>
    ''' The month's calculation as a client runs it through the PR contract; gives the payroll of the
    ''' first employee listed.
    ''' </summary>
    Private Function Calculate(ParamArray Numbers As String()) As MonthlyPayroll
        ' With no numbers given, only 000002 is calculated, the single employee the constructor
        ' seeds.
        If Numbers.Length = 0 Then Numbers = {"000002"}
        Dim Service As Raldano.Bayan.Interfaces.PR.IPR = New PR(ConnStr)
        ' Preparing, starting and updating run in this order on every call, so a test that has
        ' already prepared the month prepares it again here; the deduction sheet tests show that
        ' lines entered after the first prepare are still taken.
        Service.PrepareForPayrollCalculation(TestData.Cluster, TestData.Prop, TestData.Month)
        Service.StartPayrollCalculation(TestData.Cluster, TestData.Prop, TestData.Month, Numbers.ToList(), Nothing, Nothing, True, False)
        Service.UpdatePayrollMonthCalculationData(TestData.Cluster, TestData.Prop, TestData.Month, 1)
        Dim Number As String = Numbers(0)
        Using Cxt As New BayanEntities(ConnStr)
            ' The allowance and deduction lines are loaded eagerly because the context is disposed
            ' on return and the tests read those collections afterward; Single throws unless
            ' exactly one payroll of that employee and month exists.
            Return Cxt.MonthlyPayrolls.Include("MonthlyPayrollAllowances").Include("MonthlyPayrollDeductions").Single(Function(P) P.EmployeeNumber = Number AndAlso P.PayMonth = TestData.Month)
        End Using
    End Function

    <Fact>
    Public Sub MonthlyPayrollAddsTheAllowanceAndTakesTheDeduction()
        Dim Payroll As MonthlyPayroll = Calculate()

        Assert.True(Payroll.Calculated)
        Assert.Equal(200D, Payroll.MonthlyPayrollAllowances.Single(Function(A) A.AllowanceCode = "HA").TotalAmount)
        Assert.Equal(50D, Payroll.MonthlyPayrollDeductions.Single(Function(D) D.DeductionCode = "CL").TotalAmount)
        ' Net is the gross of 1000 salary plus 200 housing, 1200, less the club's 50.
        Assert.Equal(1150D, Payroll.NetSalary)
        Assert.Equal(1200D, Payroll.GrossSalary)
    End Sub

    ''' <summary>
    ''' A ticket every 12 months, given by a movement, accrues 1/12 of the 600 ticket each month and
    ''' is paid as the ticket allowance; applying the movement keeps its new months per ticket.
    ''' </summary>
    <Fact>
    Public Sub TicketEntitlementAccruesAndIsPaidAsTheTicketAllowance()
        Dim C As String = TestData.Cluster, P As String = TestData.Prop
        ' The single age group, with a limit of 120, and the single cost of 600 match the sector
        ' and class that the movement's entitlement names; the significant allowance key TKT ties
        ' allowance TK to the ticket payment asserted below.
        TestData.Add(ConnStr, New AgeGroup With {.ClusterCode = C, .PropertyCode = P, .AgeGroupCode = "AD", .AgeGroupName = "Adult", .AgeLimit = 120D},
                     New TicketSector With {.ClusterCode = C, .PropertyCode = P, .SectorCode = "BEY", .SectorName = "Beirut"},
                     New TicketClass With {.ClusterCode = C, .PropertyCode = P, .ClassCode = "EC", .ClassName = "Economy"},
                     New TicketCost With {.ClusterCode = C, .PropertyCode = P, .SectorCode = "BEY", .ClassCode = "EC", .AgeGroupCode = "AD", .Cost = 600D},
                     New Allowance With {.ClusterCode = C, .PropertyCode = P, .AllowanceCode = "TK", .AllowanceName = "Ticket"},
                     New PropertySignificantAllowance With {.ClusterCode = C, .PropertyCode = P, .AllowanceKey = "TKT", .AllowanceCode = "TK"})
        Using Cxt As New BayanEntities(ConnStr)
            ' Accruals are turned on in the single ticket setup row so the entitlement accrues
            ' each month; Single throws if there is no such row or more than one.
            Cxt.Set(Of TicketSetup)().Single().UseTicketAccruals = True
            Cxt.SaveChanges()
        End Using
        Dim Movement As New EmployeeMovement With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = "000002", .MovementID = 1, .MovementDate = #1/1/2024#,
            .EmployeeMovementTicketEntitlement = New EmployeeMovementTicketEntitlement With {.ClusterCode = C, .PropertyCode = P, .MovementID = 1,
                .NewTicketEntitlement = True, .NewMonthsPerTicketEntitlement = 12, .NewTicketSectorCode = "BEY", .NewTicketClassCode = "EC"}}
        Movement.EmployeeMovementDetails.Add(New EmployeeMovementDetail With {.ClusterCode = C, .MovementID = 1, .MovementTypeID = 8})
        ' The movement goes in through the HR service, which applies its entitlement to the
        ' employee; the months per ticket are checked after the payroll run.
        Call New Raldano.Bayan.Business.HR.HR(ConnStr).InsertEmployeeMovement(Movement, 1)

        Dim Payroll As MonthlyPayroll = Calculate()

        ' The month accrues and pays 600 / 12 months = 50.
        Assert.Equal(50D, Payroll.MonthlyPayrollAllowances.Single(Function(A) A.AllowanceCode = "TK").TotalAmount)
        Using Cxt As New BayanEntities(ConnStr)
            Assert.Equal(12, Cxt.Employees.Single(Function(E) E.EmployeeNumber = "000002").MonthsPerTicketEntitlement)
        End Using
    End Sub

    ''' <summary>
    ''' Monthly (not incremental) income tax: the month's taxable income is the basic salary and the
    ''' non-recurring allowances, so the recurring housing allowance stays out of it.
    ''' </summary>
    <Fact>
    Public Sub IncomeTaxIsTakenOnTheMonthsTaxableIncomeAboveTheFreeSlice()
        TestData.SeedIncomeTax(ConnStr)

        Dim Payroll As MonthlyPayroll = Calculate()

        ' Housing, though taxable, is left out, so taxable income is the 1000 salary alone.
        Assert.Equal(1000D, Payroll.TaxableIncome)
        Assert.Equal(50D, Payroll.IncomeTax)
        ' The tax is taken as deduction TX, so net is 1200 - 50 club - 50 tax = 1100.
        Assert.Equal(50D, Payroll.MonthlyPayrollDeductions.Single(Function(D) D.DeductionCode = "TX").TotalAmount)
        Assert.Equal(1100D, Payroll.NetSalary)
    End Sub

    <Fact>
    Public Sub SocialSecuritySharesAreTakenOnTheSalaryWithItsAllowancesAndReturned()
        TestData.SeedSocialSecurity(ConnStr)

        Dim Payroll As MonthlyPayroll = Calculate()

        Dim Share As MonthlyPayrollDeduction = Payroll.MonthlyPayrollDeductions.Single(Function(D) D.DeductionCode = "SS")
        ' The shares are 7% and 14% of the 1200 social security salary: 84 and 168.
        Assert.Equal({84D, 168D}, {Share.TotalAmount.Value, Share.EmployerShareAmount.Value})
        ' The employee's share comes back as allowance RS, so net stays at 1200 - 50 - 84 + 84 =
        ' 1150.
        Assert.Equal(84D, Payroll.MonthlyPayrollAllowances.Single(Function(A) A.AllowanceCode = "RS").TotalAmount)
        Assert.Equal(1150D, Payroll.NetSalary)
        Using Cxt As New BayanEntities(ConnStr)
            ' Single holds because only one employee is seeded; SSSalary is the 1000 salary with
            ' the 200 housing allowance, which is included in social security.
            Assert.Equal(1200D, Cxt.Employees.Single().SSSalary)
        End Using
    End Sub

    ''' <summary>
    ''' A second share type of 2% and 3%: each share detail of the month holds its own type's
    ''' shares, not the running total of the types before it.
    ''' </summary>
    <Fact>
    Public Sub SocialSecurityShareDetailsHoldEachShareTypesOwnShares()
        TestData.SeedSocialSecurity(ConnStr)
        ' The second rule, for share type 2, takes 2% and 3% of the same 1200: 24 and 36.
        TestData.Add(ConnStr, New SSShareRule With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .RuleNumber = 2, .ShareTypeCode = 2, .EmployeeSharePercent = 2D, .EmployerSharePercent = 3D})

        Calculate()

        Using Cxt As New BayanEntities(ConnStr)
            Dim Details = Cxt.Set(Of MonthlyPayrollSSShareDetail)().OrderBy(Function(D) D.ShareTypeCode).ToList()
            ' Ordered by share type, the first detail keeps 84 and 168; a running total would give
            ' the second detail 108 and 204 instead of 24 and 36.
            Assert.Equal({84D, 168D, 24D, 36D}, {Details(0).EmployeeShareAmount.Value, Details(0).EmployerShareAmount.Value, Details(1).EmployeeShareAmount.Value, Details(1).EmployerShareAmount.Value})
        End Using
    End Sub

    ''' <summary>
    ''' Two employees in one run, with income tax and social security in use: 000002 with his housing
    ''' allowance, club deduction and returned social security share, 000003 on his salary alone.
    ''' </summary>
    <Fact>
    Public Sub MonthIsCalculatedForTwoEmployeesWithTaxAndSocialSecurity()
        ' 000003 is seeded by the same helper as 000002 but has none of the constructor's housing
        ' or club lines.
        TestData.SeedEmployee(ConnStr, "000003")
        TestData.SeedIncomeTax(ConnStr)
        TestData.SeedSocialSecurity(ConnStr)

        Dim First As MonthlyPayroll = Calculate("000002", "000003")
        ' The second Calculate reruns the month for 000003 alone and returns his payroll; First
        ' was loaded with its lines before that run and is not read again.
        Dim Second As MonthlyPayroll = Calculate("000003")

        Assert.Equal({200D, 50D, 84D, 84D}, {First.MonthlyPayrollAllowances.Single(Function(A) A.AllowanceCode = "HA").TotalAmount.Value, First.MonthlyPayrollDeductions.Single(Function(D) D.DeductionCode = "CL").TotalAmount.Value,
                                          First.MonthlyPayrollDeductions.Single(Function(D) D.DeductionCode = "SS").TotalAmount.Value, First.MonthlyPayrollAllowances.Single(Function(A) A.AllowanceCode = "RS").TotalAmount.Value})
        ' For 000002: 1200 - 50 club - 50 tax - 84 share + 84 returned = 1100.
        Assert.Equal({50D, 1100D}, {First.IncomeTax.Value, First.NetSalary.Value})
        ' For 000003: 1000 - 50 tax = 950, the same 50 tax as 000002 since both have 1000 of
        ' taxable income.
        Assert.Equal({50D, 950D}, {Second.IncomeTax.Value, Second.NetSalary.Value})
    End Sub

    ''' <summary>
    ''' A penalty entered on the month's deduction sheet is taken in the calculation.
    ''' </summary>
    <Fact>
    Public Sub DeductionEnteredOnTheSheetIsTakenFromTheNetSalary()
        TestData.Add(ConnStr, New Deduction With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .DeductionCode = "PN", .DeductionName = "Penalty"})
        Dim Service As Raldano.Bayan.Interfaces.PR.IPR = New PR(ConnStr)
        ' The month is prepared before the sheet is written; Calculate prepares it again, and the
        ' 30 entered here is still taken.
        Service.PrepareForPayrollCalculation(TestData.Cluster, TestData.Prop, TestData.Month)
        Service.UpdateMonthlyDeductionSheet(New Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets.Deduction With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002",
                                            .PayMonth = TestData.Month, .DeductionList = New Dictionary(Of String, Decimal?) From {{"PN", 30D}}}, True)

        Dim Payroll As MonthlyPayroll = Calculate()

        Assert.Equal(30D, Payroll.MonthlyPayrollDeductions.Single(Function(D) D.DeductionCode = "PN").TotalAmount)
        ' 1150 - 30 penalty = 1120.
        Assert.Equal(1120D, Payroll.NetSalary)
    End Sub

    ''' <summary>
    ''' Two loan requests of the employee posted one after another: each becomes a loan with its
    ''' installments, and each request gets its posting event.
    ''' </summary>
    <Fact>
    Public Sub LoansArePostedOneAfterAnother()
        TestData.Add(ConnStr, New LoanType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .LoanTypeID = 1, .LoanTypeName = "Personal"},
                     New WFRequest With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .RequestID = 1, .RequestTypeID = 1, .EmployeeNumber = "000002", .RequestDate = #1/5/2024#, .RequestStateCode = "A"},
                     New WFRequest With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .RequestID = 2, .RequestTypeID = 1, .EmployeeNumber = "000002", .RequestDate = #1/6/2024#, .RequestStateCode = "A"})
        ' Each request is posted by a new service instance, so the second posting starts from what
        ' the first one saved.
        For Each RequestID In {1, 2}
            Dim Service As Raldano.Bayan.Interfaces.PR.IPR = New PR(ConnStr)
            Service.PostLoanRequest(TestData.Cluster, TestData.Prop, "000002", RequestID, New Raldano.Bayan.Entities.Extensions.WFRequests.LoanRequest With {
                                    .InstallmentStartDate = #2/1/2024#, .LoanTypeID = 1, .LoanAmount = 300D, .MonthlyPayment = 100D}, True)
        Next

        Using Cxt As New BayanEntities(ConnStr)
            ' 300 at 100 a month gives three installments for each loan, ordered by the request
            ' that created it.
            Assert.Equal({3, 3}, Cxt.Set(Of Loan)().OrderBy(Function(L) L.WFRequestID).Select(Function(L) L.LoanInstallments.Count).ToArray())
            ' Both requests move from state A to P, and each gets one event, two in all.
            Assert.Equal({"P", "P"}, Cxt.Set(Of WFRequest)().Select(Function(R) R.RequestStateCode).ToArray())
            Assert.Equal(2, Cxt.Set(Of WFRequestEvent)().Count())
        End Using
    End Sub

    ''' <summary>
    ''' A loan of 1300 at 100 a month from January 2024 has installments in January 2024 and January
    ''' 2025: the month's payroll takes only this January's 100 under the loan type's deduction.
    ''' </summary>
    <Fact>
    Public Sub LoanInstallmentIsDeductedInItsOwnMonthAndYearOnly()
        TestData.Add(ConnStr, New Deduction With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .DeductionCode = "LN", .DeductionName = "Loan"},
                     New LoanType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .LoanTypeID = 1, .LoanTypeName = "Personal", .DeductionCode = "LN"},
                     New WFRequest With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .RequestID = 1, .RequestTypeID = 1, .EmployeeNumber = "000002", .RequestDate = #1/5/2024#, .RequestStateCode = "A"})
        Dim Service As Raldano.Bayan.Interfaces.PR.IPR = New PR(ConnStr)
        ' 1300 at 100 makes 13 installments from the start month, so the thirteenth falls in the
        ' same month of the following year.
        Service.PostLoanRequest(TestData.Cluster, TestData.Prop, "000002", 1, New Raldano.Bayan.Entities.Extensions.WFRequests.LoanRequest With {
                                .InstallmentStartDate = #1/1/2024#, .LoanTypeID = 1, .LoanAmount = 1300D, .MonthlyPayment = 100D}, True)

        Dim Payroll As MonthlyPayroll = Calculate()

        ' Only the one installment of this month and year is deducted, 100 rather than 200, so net
        ' is 1150 - 100 = 1050.
        Assert.Equal(100D, Payroll.MonthlyPayrollDeductions.Single(Function(D) D.DeductionCode = "LN").TotalAmount)
        Assert.Equal(1050D, Payroll.NetSalary)
    End Sub

    ''' <summary>
    ''' The payroll voucher of the calculated month, with the payroll voucher type, the given account
    ''' mappings and the accounts SetAccounts gives the voucher setup.
    ''' </summary>
    Private Sub CreateVoucher(SetAccounts As Action(Of BOSetup), ParamArray Mappings As Object())
        ' The month is calculated before any voucher setup rows exist, so the voucher is built
        ' from a calculated payroll.
        Calculate()
        ' The voucher type and its property setup go into the same Add call as the caller's
        ' mappings, joined into one array.
        TestData.Add(ConnStr, New Object() {New BOVouchType With {.ClusterCode = TestData.Cluster, .VouchTypeCode = "P", .VouchTypeName = "Payroll"},
                                            New BOVoucherTypeSetup With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .VoucherTypeCode = "P"}}.Concat(Mappings).ToArray())
        Using Cxt As New BayanEntities(ConnStr)
            ' The single voucher setup row gets the caller's accounts and is saved before the
            ' voucher is created.
            SetAccounts(Cxt.Set(Of BOSetup)().Single())
            Cxt.SaveChanges()
        End Using
        Dim Service As Raldano.Bayan.Interfaces.PR.IPR = New PR(ConnStr)
        Service.CreatePayrollVoucher(TestData.Cluster, TestData.Prop, TestData.Month, TestData.Prop, "000002")
    End Sub

    ''' <summary>
    ''' The payroll voucher of a calculated month: due salary, housing allowance, club deduction and
    ''' net salary each on the account its mapping gives, debits equal to credits.
    ''' </summary>
    <Fact>
    Public Sub PayrollVoucherPostsEachLineToItsMappedAccount()
        ' Every mapping rule here carries the same unit, employee type, grade, occupation and
        ' employee values, with collection IDs of 0.
        CreateVoucher(Sub(Setup)
                          Setup.NetSalaryAccountNumber = "4100"
                          Setup.UnclaimedWagesAccountNumber = "4200"
                          Setup.WagesReceivableAccountNumber = "4300"
                      End Sub,
                      New BOAllowanceMapping With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .RuleID = 1, .RuleNumber = 1, .AllowanceCode = "HA", .AllowanceCollectionID = 0, .DBAccountNumber = "6200",
                                                    .UnitID = 1, .UnitCollectionID = 0, .EmployeeTypeCode = "E", .EmployeeTypeCollectionID = 0, .GradeCode = "G1", .GradeCollectionID = 0, .OccupationCode = "OC", .OccupationCollectionID = 0, .EmployeeNumber = "000002"},
                      New BODueSalaryMapping With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .RuleID = 1, .RuleNumber = 1, .DBAccountNumber = "6100",
                                                    .UnitID = 1, .UnitCollectionID = 0, .EmployeeTypeCode = "E", .EmployeeTypeCollectionID = 0, .GradeCode = "G1", .GradeCollectionID = 0, .OccupationCode = "OC", .OccupationCollectionID = 0, .EmployeeNumber = "000002"},
                      New BODeductionMapping With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .RuleID = 1, .RuleNumber = 1, .DeductionCode = "CL", .DeductionCollectionID = 0, .CRAccountNumber = "2100",
                                                    .UnitID = 1, .UnitCollectionID = 0, .EmployeeTypeCode = "E", .EmployeeTypeCollectionID = 0, .GradeCode = "G1", .GradeCollectionID = 0, .OccupationCode = "OC", .OccupationCollectionID = 0, .EmployeeNumber = "000002"})

        Using Cxt As New BayanEntities(ConnStr)
            Dim Lines = Cxt.Set(Of BOVoucherDetail)().ToList()
            ' Debits are 1000 due salary on 6100 and 200 housing on 6200; credits are 50 club on
            ' 2100 and 1150 net on 4100; both sides total 1200.
            Assert.Equal({1000D, 200D, 50D, 1150D}, {Lines.Single(Function(D) D.AccountNumber = "6100").DBAmount, Lines.Single(Function(D) D.AccountNumber = "6200").DBAmount,
                                                  Lines.Single(Function(D) D.AccountNumber = "2100").CRAmount, Lines.Single(Function(D) D.AccountNumber = "4100").CRAmount})
            Assert.Equal(Lines.Sum(Function(D) D.DBAmount), Lines.Sum(Function(D) D.CRAmount))
        End Using
    End Sub

    ''' <summary>
    ''' A penalty of 1500 leaves a net salary of -350, which the employee owes: the voucher debits
    ''' it to the wages receivable account, debits equal to credits.
    ''' </summary>
    <Fact>
    Public Sub PayrollVoucherDebitsANegativeNetSalaryToWagesReceivable()
        TestData.Add(ConnStr, New Deduction With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .DeductionCode = "PN", .DeductionName = "Penalty"})
        Dim Service As Raldano.Bayan.Interfaces.PR.IPR = New PR(ConnStr)
        Service.PrepareForPayrollCalculation(TestData.Cluster, TestData.Prop, TestData.Month)
        ' 1500 entered on the sheet makes net 1200 - 50 - 1500 = -350.
        Service.UpdateMonthlyDeductionSheet(New Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets.Deduction With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002",
                                            .PayMonth = TestData.Month, .DeductionList = New Dictionary(Of String, Decimal?) From {{"PN", 1500D}}}, True)
        ' The penalty gets its own mapping, to 2200 under rule 2, beside the club's rule 1.
        CreateVoucher(Sub(Setup)
                          Setup.NetSalaryAccountNumber = "4100"
                          Setup.UnclaimedWagesAccountNumber = "4200"
                          Setup.WagesReceivableAccountNumber = "4300"
                      End Sub,
                      New BOAllowanceMapping With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .RuleID = 1, .RuleNumber = 1, .AllowanceCode = "HA", .AllowanceCollectionID = 0, .DBAccountNumber = "6200",
                                                    .UnitID = 1, .UnitCollectionID = 0, .EmployeeTypeCode = "E", .EmployeeTypeCollectionID = 0, .GradeCode = "G1", .GradeCollectionID = 0, .OccupationCode = "OC", .OccupationCollectionID = 0, .EmployeeNumber = "000002"},
                      New BODueSalaryMapping With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .RuleID = 1, .RuleNumber = 1, .DBAccountNumber = "6100",
                                                    .UnitID = 1, .UnitCollectionID = 0, .EmployeeTypeCode = "E", .EmployeeTypeCollectionID = 0, .GradeCode = "G1", .GradeCollectionID = 0, .OccupationCode = "OC", .OccupationCollectionID = 0, .EmployeeNumber = "000002"},
                      New BODeductionMapping With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .RuleID = 1, .RuleNumber = 1, .DeductionCode = "CL", .DeductionCollectionID = 0, .CRAccountNumber = "2100",
                                                    .UnitID = 1, .UnitCollectionID = 0, .EmployeeTypeCode = "E", .EmployeeTypeCollectionID = 0, .GradeCode = "G1", .GradeCollectionID = 0, .OccupationCode = "OC", .OccupationCollectionID = 0, .EmployeeNumber = "000002"},
                      New BODeductionMapping With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .RuleID = 2, .RuleNumber = 2, .DeductionCode = "PN", .DeductionCollectionID = 0, .CRAccountNumber = "2200",
                                                    .UnitID = 1, .UnitCollectionID = 0, .EmployeeTypeCode = "E", .EmployeeTypeCollectionID = 0, .GradeCode = "G1", .GradeCollectionID = 0, .OccupationCode = "OC", .OccupationCollectionID = 0, .EmployeeNumber = "000002"})

        Using Cxt As New BayanEntities(ConnStr)
            Dim Lines = Cxt.Set(Of BOVoucherDetail)().ToList()
            ' Debits 1000 + 200 + 350 = 1550 equal credits 50 club + 1500 penalty = 1550.
            Assert.Equal(350D, Lines.Single(Function(D) D.AccountNumber = "4300").DBAmount)
            Assert.Equal(Lines.Sum(Function(D) D.DBAmount), Lines.Sum(Function(D) D.CRAmount))
        End Using
    End Sub

    ''' <summary>
    ''' Only the due salary mapped: the voucher's debits (due salary 1000) and credits (net salary
    ''' 1150) differ by 150, which goes on the difference account in a line of no employee.
    ''' </summary>
    <Fact>
    Public Sub PayrollVoucherWithADifferenceIsStoredWithItsDifferenceLine()
        CreateVoucher(Sub(Setup)
                          Setup.NetSalaryAccountNumber = "4100"
                          ' No unclaimed wages or receivable accounts are set here; the difference
                          ' account receives what the single mapping leaves unbalanced.
                          Setup.VouchDifferenceAccountNumber = "9900"
                      End Sub,
                      New BODueSalaryMapping With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .RuleID = 1, .RuleNumber = 1, .DBAccountNumber = "6100",
                                                    .UnitID = 1, .UnitCollectionID = 0, .EmployeeTypeCode = "E", .EmployeeTypeCollectionID = 0, .GradeCode = "G1", .GradeCollectionID = 0, .OccupationCode = "OC", .OccupationCollectionID = 0, .EmployeeNumber = "000002"})

        Using Cxt As New BayanEntities(ConnStr)
            Dim Line = Cxt.Set(Of BOVoucherDetail)().Single(Function(D) D.AccountNumber = "9900")
            Assert.Null(Line.EmployeeNumber)
            ' Debits of 1000 against credits of 1150 differ by 150; adding both amounts leaves
            ' open which side of the line carries it.
            Assert.Equal(150D, Line.DBAmount + Line.CRAmount)
        End Using
    End Sub

    ''' <summary>
    ''' A paid vacation of the month is listed in the employee's calculation details with its dates
    ''' as the dd/MM/yyyy texts the details give.
    ''' </summary>
    <Fact>
    Public Sub CalculationDetailsListTheMonthsPaidVacationWithItsDates()
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .VacationTypeCode = "AN", .VacationTypeName = "Annual", .Paid = True},
                     New EmployeeVacation With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .VacationTypeCode = "AN", .AdjustmentFlag = "N",
                                                .StartDate = #1/15/2024#, .EndDate = #1/16/2024#, .VacationDays = -2D})
        Calculate()

        ' The details are read through a new service after the calculation has saved them.
        Dim Details = New PR(ConnStr).GetEmployeePayrollCalculationDetails(TestData.Cluster, TestData.Prop, TestData.Month, "000002")

        Dim Vacation = Assert.Single(Details.VacationDetailsList)
        ' The dates come back as dd/MM/yyyy text, not as DateTime values.
        Assert.Equal({"Annual", "15/01/2024", "16/01/2024"}, {Vacation.VacationName, Vacation.StartDate, Vacation.EndDate})
    End Sub

    ''' <summary>
    ''' A fund of the employee's type, with fixed shares a month and no minimum days.
    ''' </summary>
    Private Sub AddFund(Code As String, EmployeeShare As Decimal, EmployerShare As Decimal)
        ' The deduction and the fund share the code, and the fund's employee type E links it to
        ' employees of that type.
        TestData.Add(ConnStr, New Deduction With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .DeductionCode = Code, .DeductionName = "Fund " & Code},
                     New Fund With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .FundCode = Code, .FundName = "Fund " & Code, .DeductionCode = Code, .EmployeeShare = EmployeeShare, .EmployerShare = EmployerShare},
                     New FundEmployeeType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .FundCode = Code, .EmployeeTypeCode = "E"})
    End Sub

    ''' <summary>
    ''' A fund with no minimum days is taken with the employee's deduction days, his 31 days of January.
    ''' </summary>
    <Fact>
    Public Sub FundWithoutMinimumDaysIsTakenForTheEmployeesDeductionDays()
        AddFund("F1", 10D, 20D)

        Dim Line = Calculate().MonthlyPayrollDeductions.Single(Function(D) D.DeductionCode = "F1")

        ' The fixed shares of 10 and 20 are taken in full, with the employee's 31 deduction days
        ' of the month recorded on the line.
        Assert.Equal({10D, 20D, 31D}, {Line.TotalAmount.Value, Line.EmployerShareAmount.Value, Line.DeductionDays.Value})
    End Sub

    ''' <summary>
    ''' Two funds with employer shares of 20 and 30, each deduction's employer share mapped: each share
    ''' is booked under its own deduction.
    ''' </summary>
    <Fact>
    Public Sub PayrollVoucherBooksEachDeductionsOwnEmployerShare()
        AddFund("F1", 10D, 20D)
        AddFund("F2", 15D, 30D)
        ' Only deductions are mapped, so the difference account takes any imbalance.
        CreateVoucher(Sub(Setup)
                          Setup.NetSalaryAccountNumber = "4100"
                          Setup.VouchDifferenceAccountNumber = "9900"
                      End Sub,
                      {"F1", "F2"}.Select(Function(Code, i) New BODeductionMapping With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .RuleID = i + 1, .RuleNumber = i + 1, .DeductionCode = Code, .DeductionCollectionID = 0,
                                                    .CRAccountNumber = "2100", .EmployerCRAccountNumber = "2500", .EmployerDBAccountNumber = "6500",
                                                    .UnitID = 1, .UnitCollectionID = 0, .EmployeeTypeCode = "E", .EmployeeTypeCollectionID = 0, .GradeCode = "G1", .GradeCollectionID = 0, .OccupationCode = "OC", .OccupationCollectionID = 0, .EmployeeNumber = "000002"}).ToArray())

        Using Cxt As New BayanEntities(ConnStr)
            ' Ordering by amount pairs 20 with F1 and 30 with F2, so each employer share line must
            ' carry its own deduction code.
            Dim Lines = Cxt.Set(Of BOVoucherDetail)().Where(Function(D) D.AccountNumber = "2500").OrderBy(Function(D) D.CRAmount).ToList()
            Assert.Equal({"F1", "F2"}, Lines.Select(Function(D) D.DeductionCode).ToArray())
            Assert.Equal({20D, 30D}, Lines.Select(Function(D) D.CRAmount).ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' An employee eligible for indemnity, 31 days in service at the end of January, on 365 days a
    ''' year with no maximum payment set: the indemnity is paid on a line of his 31 service days, and the
    ''' caller gets the indemnity days, the service days and the days the indemnity line holds.
    ''' </summary>
    <Fact>
    Public Sub IndemnityIsPaidAndGivesItsCallerTheDaysItWorkedOut()
        ' With 365 indemnity days per year, a full year of service earns 365 days, so 31 service
        ' days give 31 indemnity days.
        TestData.Add(ConnStr, New MonthDaysMode With {.ClusterCode = TestData.Cluster, .MonthDaysModeCode = "1", .MonthDaysModeName = "Calendar days"},
                     New IndemnityRule With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .RuleNumber = 1, .ServiceYears = 5D, .IndemnityDaysPerYear = 365, .VoluntaryTerminationFactor = 1D},
                     New Allowance With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .AllowanceCode = "IN", .AllowanceName = "Indemnity"})
        Calculate()
        Dim Days, PeriodDays, DaysAffectingIndemnity As Decimal

        Using Cxt As New BayanEntities(ConnStr)
            Dim Employee As Employee = Cxt.Employees.Single()
            ' Eligibility is set on the tracked entity and passed in without saving, so
            ' CalculateIndemnity sees it in memory only.
            Employee.EligibleForIndemnity = True
            Dim Payroll As MonthlyPayroll = Cxt.MonthlyPayrolls.Single()
            ' CalculateIndemnity fills Days, PeriodDays and DaysAffectingIndemnity through its
            ' arguments and adds the indemnity line to Payroll in memory, which is read back
            ' before the context closes.
            Call New PR(ConnStr).CalculateIndemnity(Employee, Payroll, Cxt.PayrollMonths.Single(Function(M) M.PayMonth = TestData.Month), Cxt.Set(Of IndemnityRule)(),
                                                    Cxt.Set(Of IndemnitySetup)().Single(), Cxt.Set(Of Allowance)().Single(Function(A) A.AllowanceCode = "IN"), True, Days, PeriodDays, DaysAffectingIndemnity, False)
            Assert.Equal(31D, Payroll.MonthlyPayrollAllowances.Single(Function(A) A.AllowanceCode = "IN").AllowanceDays)
        End Using

        ' Days is rounded to two places before comparing, while the other two values are compared
        ' exactly.
        Assert.Equal({31D, 31D, 31D}, {Math.Round(Days, 2), PeriodDays, DaysAffectingIndemnity})
    End Sub

    <Fact>
    Public Sub ClosingTheMonthPostsItAndOpensTheNext()
        Calculate()
        ' Closure needs the month calculated, so Calculate runs first.
        Call New PR(ConnStr).StartMonthClosure(TestData.Cluster, TestData.Prop, TestData.Month, False, 1)

        Using Cxt As New BayanEntities(ConnStr)
            Assert.True(Cxt.PayrollMonths.Single(Function(M) M.PayMonth = TestData.Month).Posted)
            ' Closing creates the next payroll month, which runs from its first day to its 29th.
            Dim NextMonth = Cxt.PayrollMonths.Single(Function(M) M.PayMonth = "02/2024")
            Assert.Equal({#2/1/2024#, #2/29/2024#}, {NextMonth.FirstDate, NextMonth.LastDate})
            ' One daily sheet is made for each of those 29 days.
            Assert.Equal(29, Cxt.TKDailySheets.Count(Function(S) S.TKDate >= #2/1/2024#))
        End Using
        ' The current month that the service reports has moved on to the new one.
        Assert.Equal("02/2024", New PR(ConnStr).GetCurrentPayrollMonth(TestData.Cluster, TestData.Prop).PayMonth)
    End Sub

    <Fact>
    Public Sub AMonthNotCalculatedCannotBeClosed()
        ' Closing right after the constructor's seeding, with no calculation run, throws.
        Assert.Throws(Of Raldano.Bayan.Entities.Extensions.PayrollMonthNotCalculatedException)(Sub() Call New PR(ConnStr).StartMonthClosure(TestData.Cluster, TestData.Prop, TestData.Month, False, 1))
    End Sub

    <Fact>
    Public Sub PayrollIsNotCalculatedWhileASignificantDeductionInUseIsUnmapped()
        ' The significant deduction TAX gets no property mapping, and income tax is switched on in
        ' the single income tax setup row.
        TestData.Add(ConnStr, New SignificantDeduction With {.ClusterCode = TestData.Cluster, .DeductionKey = "TAX", .DeductionDescription = "Income tax"})
        Using Cxt As New BayanEntities(ConnStr)
            Cxt.Set(Of IncomeTaxSetup)().Single().UseIncomeTax = True
            Cxt.SaveChanges()
        End Using

        ' Preparing the month is where the unmapped deduction is detected, so no calculation
        ' starts.
        Assert.Throws(Of Raldano.Bayan.Entities.Extensions.UnMappedSignificantData)(Sub() Call New PR(ConnStr).PrepareForPayrollCalculation(TestData.Cluster, TestData.Prop, TestData.Month))
    End Sub

    ''' <summary>
    ''' December 2023's system overtime credit of 1 day, then January's calculation, which rebuilds
    ''' January's overtime credit: December's credit stays.
    ''' </summary>
    <Fact>
    Public Sub CalculationKeepsTheEarlierMonthsOvertimeCredit()
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .VacationTypeCode = "OV", .VacationTypeName = "Overtime"},
                     New EmployeeVacation With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .VacationTypeCode = "OV", .AdjustmentFlag = "T",
                                                .StartDate = #12/31/2023#, .VacationDays = 1D, .Credit = True, .AddedBySystem = True})
        Using Cxt As New BayanEntities(ConnStr)
            Cxt.Set(Of AttendanceSetup)().Single().OvertimeVacationTypeCode = "OV"
            Cxt.Set(Of AttendanceSetup)().Single().AccruedMultipleVacationTypeCode = "OV"
            Cxt.SaveChanges()
        End Using

        Calculate()

        Using Cxt As New BayanEntities(ConnStr)
            ' The earlier credit still holds its 1 day after the month's own credit is rebuilt.
            Assert.Equal(1D, Cxt.EmployeeVacations.Single(Function(V) V.StartDate = #12/31/2023#).VacationDays)
        End Using
    End Sub

End Class
