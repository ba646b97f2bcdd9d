Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Business.Reports
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Xunit

''' <summary>
''' The Daltedex payroll sheets and workflow request reports run from their own entries on data each test
''' makes, their rows read back from the report engine's stand-in.
''' </summary>
Public Class PayrollAndWorkflowTests

    ' Payroll sheet: the cash payroll list gives the pay month's net salary of the employees paid in
    ' cash (no bank branch), not of those paid through a bank, nor other months' payrolls.
    <Fact>
    Public Sub Cash_payroll_list_gives_the_net_salary_of_employees_paid_in_cash_in_the_pay_month()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S", "000002:S")
        Add(ConnStr,
            New Bank With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .BankCode = "B", .BankName = "Bank"},
            New BankBranch With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .BankBranchCode = "B1", .BankCode = "B", .BankBranchName = "Branch"},
            New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "02/2024", .FirstDate = #2/1/2024#, .LastDate = #2/29/2024#, .StartDate = #2/1/2024#, .EndDate = #2/29/2024#},
            New PayrollMonth With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .FirstDate = #3/1/2024#, .LastDate = #3/31/2024#, .StartDate = #3/1/2024#, .EndDate = #3/31/2024#},
            New MonthlyPayroll With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "02/2024", .EmployeeNumber = "000001", .UnitID = 1, .PayrollUnitID = 1, .EmployeeTypeCode = "S", .CurrencyCode = "USD", .NetSalary = 800D, .Terminated = False},
            New MonthlyPayroll With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = "000001", .UnitID = 1, .PayrollUnitID = 1, .EmployeeTypeCode = "S", .CurrencyCode = "USD", .NetSalary = 900D, .Terminated = False},
            New MonthlyPayroll With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .PayMonth = "03/2024", .EmployeeNumber = "000002", .UnitID = 1, .PayrollUnitID = 1, .EmployeeTypeCode = "S", .CurrencyCode = "USD", .NetSalary = 1200D, .Terminated = False, .BankBranchCode = "B1"})
        Dim Report = Prepare(New CashPayrollListReport(ConnStr, SourceEnum.Payroll))
        SetPayMonth(Report, "03/2024")

        ' Assert.Single fails unless exactly one row comes back, so this line alone checks both
        ' exclusions: employee 000002's March payroll of 1200 carries bank branch B1, and 000001's
        ' 800 belongs to February, leaving only 000001's March net of 900.
        Dim Row = DirectCast(Assert.Single(EngineRows(Report, "PayrollReportView")), PayrollReportView)

        Assert.Equal("000001", Row.EmployeeNumber)
        Assert.Equal(900D, Row.Amount)
        ' No unit name is set in this test's Add call, so this value comes from the data Seed
        ' creates for unit 1, which the report joins in.
        Assert.Equal("Front Office", Row.Level1UnitName)
    End Sub

    ' Workflow: the loan request report gives one row a loan request, read from the request's details,
    ' with the loan type's name and the number of monthly payments that cover the amount.
    <Fact>
    Public Sub Loan_request_report_reads_each_request_with_its_recovery_period()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        ' The installment start date is written into the details XML as its OLE Automation number,
        ' and LoanTypeID 1 here is what links the request to the Personal loan type added below.
        Dim Details = "<LoanRequest><InstallmentStartDate>" & #4/1/2024#.ToOADate() & "</InstallmentStartDate><LoanTypeID>1</LoanTypeID>" &
                      "<Description>Car repair</Description><LoanAmount>1000</LoanAmount><MonthlyPayment>300</MonthlyPayment></LoanRequest>"
        ' RequestTypeID 7 ties the request to the Loan request type; the loan type and request
        ' type are separate lookups, both needed for the row.
        Add(ConnStr,
            New LoanType With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .LoanTypeID = 1, .LoanTypeName = "Personal loan"},
            New WFRequestType With {.ClusterCode = Cluster, .RequestTypeID = 7, .RequestTypeName = "Loan"},
            New WFRequest With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .RequestID = 1, .RequestTypeID = 7, .EmployeeNumber = "000001",
                                .RequestedByNumber = "000001", .RequestDate = #3/20/2024#, .RequestStateCode = "P", .RequestDetails = Details})

        ' One request gives one row, so Assert.Single also checks that the report does not repeat
        ' the request.
        Dim Row = DirectCast(Assert.Single(EngineRows(Prepare(New LoanRequestReport(ConnStr, SourceEnum.WorkFlow)), "LoanRequest")), Views.BuiltIn.Workflow.LoanRequest)

        Assert.Equal("Personal loan", Row.LoanTypeName)
        Assert.Equal(1000D, Row.LoanAmount)
        ' Three payments of 300 cover only 900 of the 1000, so a fourth is needed: 1000 / 300 =
        ' 3.33, rounded up to 4.
        Assert.Equal(4, Row.RecoveryPeriod)
        ' Four monthly payments starting on 1 April fall in April, May, June and July, so the last
        ' one is on 1 July.
        Assert.Equal(New Date?(#7/1/2024#), Row.ToDate)
    End Sub

    ' Workflow: the salary transfer request report gives each transfer line of a request its own row, with
    ' that line's account and amount.
    <Fact>
    Public Sub Salary_transfer_request_report_gives_each_transfer_line_its_own_row()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S")
        ' The two SubRequest elements share one request and one Description, and each carries its
        ' own account and amount.
        Dim Details = "<SalaryTransferRequest><Description>Split salary</Description><SalaryTransferDetails>" &
                      "<SubRequest><AccountNumber>A1</AccountNumber><TransferAmount>600</TransferAmount></SubRequest>" &
                      "<SubRequest><AccountNumber>A2</AccountNumber><TransferAmount>400</TransferAmount></SubRequest>" &
                      "</SalaryTransferDetails></SalaryTransferRequest>"
        Add(ConnStr,
            New WFRequestType With {.ClusterCode = Cluster, .RequestTypeID = 10, .RequestTypeName = "Salary transfer"},
            New WFRequest With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .RequestID = 1, .RequestTypeID = 10, .EmployeeNumber = "000001",
                                .RequestedByNumber = "000001", .RequestDate = #3/20/2024#, .RequestStateCode = "P", .RequestDetails = Details})

        ' A single request is expected to yield one row per SubRequest, so two rows here.
        Dim Rows = EngineRows(Prepare(New SalaryTransferRequestReport(ConnStr, SourceEnum.WorkFlow)), "SalaryTransferRequest").Cast(Of Views.BuiltIn.Workflow.SalaryTransferRequest)().ToList()

        ' The rows are sorted before the comparison, so the test does not depend on the order the
        ' report returns them in. ToString("0") drops the decimals, turning 600.00 into "600".
        Assert.Equal({"A1:600", "A2:400"}, Rows.Select(Function(R) R.NewAccountNumber & ":" & R.NewTransferAmount.ToString("0")).OrderBy(Function(S) S))
        ' The description is read once from the request but must appear on every transfer row.
        Assert.All(Rows, Sub(R) Assert.Equal("Split salary", R.Description))
    End Sub

    ' Workflow: the vacation request report hands the layout the custom fields of every request it
    ' prints, not of the last one read only.
    <Fact>
    Public Sub Vacation_request_report_gives_the_custom_fields_of_every_request()
        Dim ConnStr = NewConnectionString()
        Seed(ConnStr, "000001:S", "000002:S")
        ' The two requests come from different employees and carry different destinations, so a
        ' layout fed only the last request read would show a single value.
        Add(ConnStr,
            New TicketSetup With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .UseTicketAccruals = False},
            New PayrollSetup With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .MasterCurrencyCode = "USD"},
            New WFRequestType With {.ClusterCode = Cluster, .RequestTypeID = 1, .RequestTypeName = "Vacation"},
            VacationRequest(1, "000001", "Beach"), VacationRequest(2, "000002", "Mountains"))

        ' The custom fields are read from their own data source in the engine, not from the
        ' vacation rows.
        Dim Fields = EngineRows(Prepare(New VacationRequestReport(ConnStr, SourceEnum.WorkFlow)), "CustomField").Cast(Of Raldano.Daltedex.Entities.Extensions.WFRequests.CustomField)().ToList()

        ' Both destinations must be present; sorting makes the check independent of request order.
        Assert.Equal({"Beach", "Mountains"}, Fields.Select(Function(F) F.FieldValue).OrderBy(Function(V) V))
    End Sub

    ''' <summary>
    ''' Builds a pending vacation request of type 1 for the given employee, who is also recorded as
    ''' the requester.
    ''' </summary>
    Private Function VacationRequest(ID As Integer, Number As String, Destination As String) As WFRequest
        ' The dates go in as OLE Automation numbers, covering 1 to 5 April, which matches the 5
        ' vacation days. The custom fields hold one Trip group with a single Destination text box,
        ' and its content is the Destination argument.
        Dim Details = "<VacationRequest><VacationStartDate>" & #4/1/2024#.ToOADate() & "</VacationStartDate><VacationEndDate>" & #4/5/2024#.ToOADate() & "</VacationEndDate>" &
                      "<VacationDays>5</VacationDays><Description>Leave</Description>" &
                      "<CustomFields><Trip Text=""Trip"" ColCount=""1""><TextBox ID=""Destination"" Text=""Destination"" RequiredField=""False"">" & Destination & "</TextBox></Trip></CustomFields></VacationRequest>"
        ' Each call needs a distinct ID, because two requests are added in the same test.
        Return New WFRequest With {.ClusterCode = Cluster, .PropertyCode = PropertyCode, .RequestID = ID, .RequestTypeID = 1, .EmployeeNumber = Number,
                                   .RequestedByNumber = Number, .RequestDate = #3/20/2024#, .RequestStateCode = "P", .RequestDetails = Details}
    End Function

End Class
