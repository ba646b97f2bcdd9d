Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Xunit
Imports HRService = Raldano.Daltedex.Business.HR.HR

''' <summary>
''' The HR jobs through the Daltedex HR service: official documents, recognitions, suspensions,
''' tickets, vacation balances and events.
''' </summary>
Public Class HRJobsTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so every test calls
    ''' NewConnectionString again and then runs the seeding in the constructor below before adding
    ''' its own rows.
    ''' </summary>
    Private ReadOnly ConnStr As String = TestData.NewConnectionString()
    ''' <summary>
    ''' Short aliases for the cluster, property and employee keys of the seeded employee, passed as
    ''' the leading key arguments of the service calls.
    ''' </summary>
    Private Const C As String = TestData.Cluster, P As String = TestData.PropertyCode, E As String = TestData.EmployeeNumber

    ''' <summary>
    ''' Runs before each test, so each test starts from the seeded property and employee and adds
    ''' only the setup rows it needs on top.
    ''' </summary>
    Public Sub New()
        TestData.SeedPropertyAndEmployee(ConnStr)
    End Sub

    <Fact>
    Public Sub DeleteEmployeeDependantOfficialDocument_removes_the_document()
        ' The document is keyed to dependant 1 of the same employee, so that dependant is seeded
        ' in the same call.
        TestData.Add(ConnStr, New EmployeeDependant With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .DependantNumber = 1, .DependantName = "Child", .BirthDate = #5/5/2015#},
                     New EmployeeDependantOfficialDocument With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .DependantNumber = 1, .DocumentTypeCode = 7, .DocumentNumber = "PX1"})
        Dim Service As New HRService(ConnStr)
        ' Single also checks that the read returns exactly the one seeded document before that
        ' entity is handed back for deletion.
        Dim Document = Service.GetEmployeeDependantOfficialDocuments(C, P, E, 1).Single()
        ' The entity passed in is the one the service just read; the table is then read afresh
        ' through TestData to prove the row is gone.
        Service.DeleteEmployeeDependantOfficialDocument(Document, True)
        Assert.Empty(TestData.Stored(Of EmployeeDependantOfficialDocument)(ConnStr))
    End Sub

    <Fact>
    Public Sub InsertEmployeeRecognition_stores_each_recognition_under_a_new_id()
        ' Each insert runs on a new service, so the two recognitions are saved independently; both
        ' use type R1 and differ only in date and description.
        Call New HRService(ConnStr).InsertEmployeeRecognition(C, P, E, #1/10/2024#, "R1", Nothing, Nothing, "Best month", P, E)
        Call New HRService(ConnStr).InsertEmployeeRecognition(C, P, E, #1/20/2024#, "R1", Nothing, Nothing, "Best team", P, E)
        ' Sorting by date fixes the order, 10 January before 20 January, so the descriptions can
        ' be compared as an array.
        Dim Stored = New HRService(ConnStr).GetEmployeeRecognitionsByPropertyCode(C, P).OrderBy(Function(R) R.RecognitionDate).ToList()
        Assert.Equal({"Best month", "Best team"}, Stored.Select(Function(R) R.RecognitionDescription).ToArray())
        ' The IDs are assigned by the service, not passed by the caller, and must differ even
        ' though employee and type are the same.
        Assert.NotEqual(Stored(0).RecognitionID, Stored(1).RecognitionID)
    End Sub

    <Fact>
    Public Sub InsertEmployeeRecognition_refuses_a_date_after_the_termination()
        ' The termination date is written straight through the entity context before the service
        ' exists, so the service reads 5 January as the termination.
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            Cxt.Set(Of Employee)().Single().TerminationDate = #1/5/2024#
            Cxt.SaveChanges()
        End Using
        Dim Service As New HRService(ConnStr)
        ' A recognition on 10 January falls five days after the 5 January termination, so the
        ' insert must throw the date exception.
        Assert.Throws(Of EmployeeRecognitionDateGreaterThanEmployeeTerminationDateException)(
            Sub() Service.InsertEmployeeRecognition(C, P, E, #1/10/2024#, "R1", Nothing, Nothing, "Late", P, E))
        ' The refused insert leaves the recognitions table empty.
        Assert.Empty(TestData.Stored(Of EmployeeRecognition)(ConnStr))
    End Sub

    <Fact>
    Public Sub GetEmployeeWarningsByEmployeeNumber_gives_each_warning_its_stored_number()
        ' Both warnings below refer to type W1 and reason R1, so these rows are seeded first.
        TestData.Add(ConnStr, New WarningType With {.ClusterCode = C, .PropertyCode = P, .WarningTypeCode = "W1"},
                     New WarningReason With {.ClusterCode = C, .PropertyCode = P, .WarningReasonCode = "R1"})
        Call New HRService(ConnStr).InsertEmployeeWarning(C, P, E, #1/10/2024#, "W1", "R1", Nothing, Nothing, "First", P, E)
        Call New HRService(ConnStr).InsertEmployeeWarning(C, P, E, #1/20/2024#, "W1", "R1", Nothing, Nothing, "Second", P, E)
        ' ToList materialises the service's results; WarningNumber is then read by name at run
        ' time with CallByName and converted with CInt.
        Dim Numbers = New HRService(ConnStr).GetEmployeeWarningsByEmployeeNumber(C, P, E).ToList().Select(Function(W) CInt(CallByName(W, "WarningNumber", CallType.Get))).ToList()
        ' Both sides are sorted, so the test holds whatever order the service returns; each number
        ' handed out must equal a stored WarningID.
        Assert.Equal(TestData.Stored(Of EmployeeWarning)(ConnStr).Select(Function(W) W.WarningID).OrderBy(Function(N) N).ToArray(), Numbers.OrderBy(Function(N) N).ToArray())
    End Sub

    <Fact>
    Public Sub ValidateBudget_checks_only_the_salary_of_a_budget_without_a_maximum_count()
        ' The budget gives occupation CK in unit 1 a pay range of 900 to 1200 and sets no maximum
        ' count; the USD rate of 1 for 01/2024 lets a USD salary be compared unchanged.
        TestData.Add(ConnStr, New Budget With {.ClusterCode = C, .PropertyCode = P, .BudgetYear = 2024, .UnitID = 1, .OccupationCode = "CK", .MinPay = 900D, .MaxPay = 1200D},
                     New MonthlyExchangeRate With {.ClusterCode = C, .PropertyCode = P, .PayMonth = "01/2024", .CurrencyCode = "USD", .ExchangeRate = 1})
        Dim Service As New HRService(ConnStr)
        ' No assertion follows: the test passes when ValidateBudget returns without throwing for a
        ' salary of 1000, which lies inside 900 to 1200.
        Service.ValidateBudget(C, P, 2024, 1, "CK", E, 1000D, "USD", "USD", Service.GetCurrentPayrollMonth(C, P), False, True)
    End Sub

    <Fact>
    Public Sub GetEmployeeTotalDaysByPayrollMonth_leaves_out_the_suspended_days()
        ' The suspension runs from 10 to 14 January inclusive, five calendar days.
        TestData.Add(ConnStr, New MainSetup With {.ClusterCode = C, .PropertyCode = P, .MonthDaysModeCode = "1"},
                     New EmployeeSuspension With {.ClusterCode = C, .PropertyCode = P, .SuspensionID = 1, .EmployeeNumber = E, .StartDate = #1/10/2024#, .EndDate = #1/14/2024#})
        Dim Service As New HRService(ConnStr)
        Dim Employee = Service.GetEmployee(C, P, E)
        Dim Month = Service.GetCurrentPayrollMonth(C, P)
        ' The two calls differ only in the last argument, False here and True on the next call.
        Dim AllDays = Service.GetEmployeeTotalDaysByPayrollMonth(Employee, Month, Month.FirstDate, Month.LastDate, False)
        Dim Worked = Service.GetEmployeeTotalDaysByPayrollMonth(Employee, Month, Month.FirstDate, Month.LastDate, True)
        ' 14 − 10 + 1 = 5, so the count with True must be exactly the five suspended days short of
        ' the count with False.
        Assert.Equal(5D, AllDays - Worked)
    End Sub

    ''' <summary>
    ''' Setup shared by the ticket tests: balance checking switched on and a single age group AD
    ''' with a limit of 99.
    ''' </summary>
    Private Sub SeedTicketSetup()
        TestData.Add(ConnStr, New TicketSetup With {.ClusterCode = C, .PropertyCode = P, .CheckAgainstTicketBalance = True},
                     New AgeGroup With {.ClusterCode = C, .PropertyCode = P, .AgeGroupCode = "AD", .AgeLimit = 99})
    End Sub

    <Fact>
    Public Sub InsertEmployeeTicket_credits_and_debits_the_ticket_balance()
        SeedTicketSetup()
        Dim Service As New HRService(ConnStr)
        ' A credit of 2 tickets costing 500 on 5 January, with both flags True.
        Service.InsertEmployeeTicket(C, P, E, "AD", #1/5/2024#, True, True, 2D, 500D, "Credit", 1, True)
        ' A debit of 1.5 tickets costing 300 on 20 January, with both flags False; the balance of
        ' 2 covers it.
        Service.InsertEmployeeTicket(C, P, E, "AD", #1/20/2024#, False, False, -1.5D, -300D, "Trip", 1, True)
        ' A new service reads 2 − 1.5 = 0.5, so the balance comes from what was stored and not
        ' from the first service's state.
        Assert.Equal(0.5D, New HRService(ConnStr).GetEmployeeTicketBalance(C, P, E, "AD"))
    End Sub

    <Fact>
    Public Sub InsertEmployeeTicket_refuses_a_debit_beyond_the_balance_and_a_credit_with_a_negative_count()
        SeedTicketSetup()
        Dim Service As New HRService(ConnStr)
        ' With no credit stored the balance is 0, so debiting one ticket exceeds it.
        Assert.Throws(Of TicketCurrentBalanceExceededException)(Sub() Service.InsertEmployeeTicket(C, P, E, "AD", #1/20/2024#, False, False, -1D, -300D, "Trip", 1, True))
        ' A credit, both flags True, with a count of −1 is refused for its sign, a rule separate
        ' from the balance check.
        Assert.Throws(Of CreditTicketMustHavePostiveTicketCountException)(Sub() Service.InsertEmployeeTicket(C, P, E, "AD", #1/21/2024#, True, True, -1D, 0D, "Wrong", 1, True))
        ' Neither refused call stores a ticket.
        Assert.Empty(TestData.Stored(Of EmployeeTicket)(ConnStr))
    End Sub

    <Fact>
    Public Sub UpdateEmployeeTicket_checks_a_debit_edited_in_place_against_the_balance_without_it()
        SeedTicketSetup()
        Dim Service As New HRService(ConnStr)
        Service.InsertEmployeeTicket(C, P, E, "AD", #1/5/2024#, True, True, 2D, 500D, "Credit", 1, True)
        Service.InsertEmployeeTicket(C, P, E, "AD", #1/20/2024#, False, False, -1.5D, -300D, "Trip", 1, True)
        ' The 20 January ticket flagged N is edited from −1.5 to −2 tickets; checked against the
        ' balance of 2 without the old debit, −2 fits exactly, whereas checked against 0.5 it
        ' would be refused.
        Call New HRService(ConnStr).UpdateEmployeeTicket(C, P, E, "AD", #1/20/2024#, False, False, -2D, -400D, "Trip", #1/20/2024#, "N", 1, True)
        ' After the edit the balance is 2 − 2 = 0.
        Assert.Equal(0D, New HRService(ConnStr).GetEmployeeTicketBalance(C, P, E, "AD"))
    End Sub

    <Fact>
    Public Sub UpdateEmployeeTicket_refuses_to_edit_a_posted_ticket_in_place()
        SeedTicketSetup()
        ' The ticket is seeded directly with Posted set, without going through the service's
        ' insert.
        TestData.Add(ConnStr, New EmployeeTicket With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .AgeGroupCode = "AD", .TicketDate = #1/5/2024#,
                                                       .AdjustmentFlag = "A", .Credit = True, .TicketCount = 2D, .TicketCost = 500D, .Posted = True})
        ' The date and flag after the description, 5 January and A, match the stored ticket, so
        ' the edit to 3 tickets targets it and must be refused because it is posted.
        Assert.Throws(Of DeleteTicketPostedException)(Sub() Call New HRService(ConnStr).UpdateEmployeeTicket(C, P, E, "AD", #1/5/2024#, True, True, 3D, 750D, "Credit", #1/5/2024#, "A", 1, True))
        ' The refused edit leaves the stored count at 2.
        Assert.Equal(2D, TestData.Stored(Of EmployeeTicket)(ConnStr).Single().TicketCount)
    End Sub

    <Fact>
    Public Sub CalculateEmployeeVacationCurrentBalance_stores_credits_less_taken_days()
        ' A credit of 10 days flagged A on 2 January and a leave of −3 days flagged N on 15
        ' January, both of type AL.
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "AL"},
                     New EmployeeVacation With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .VacationTypeCode = "AL", .AdjustmentFlag = "A", .StartDate = #1/2/2024#, .VacationDays = 10D, .Credit = True},
                     New EmployeeVacation With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .VacationTypeCode = "AL", .AdjustmentFlag = "N", .StartDate = #1/15/2024#, .VacationDays = -3D})
        Dim Service As New HRService(ConnStr)
        ' This call computes the balance and saves it; nothing is stored in the balances table
        ' beforehand.
        Service.CalculateEmployeeVacationCurrentBalance(Service.GetEmployee(C, P, E), Service.GetCurrentPayrollMonth(C, P), "AL", True)
        ' 10 − 3 = 7 is saved as a single balance row.
        Assert.Equal(7D, TestData.Stored(Of EmployeeVacationBalance)(ConnStr).Single().CurrentBalance)
        ' A new service reads back the same 7 as the stored balance.
        Assert.Equal(7D, New HRService(ConnStr).GetEmployeeVacationCurrentBalance(C, P, E, "AL"))
    End Sub

    <Fact>
    Public Sub GetPossibleAgeEvents_lists_a_birthday_inside_the_rule_window()
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            ' The thirtieth birthday falls ten days from today, inside the 30 event days of the
            ' rule seeded below.
            Cxt.Set(Of Employee)().Single().BirthDate = Today.AddDays(10).AddYears(-30)
            Cxt.SaveChanges()
        End Using
        ' The event type and the rule share category 1, which ties the 30-day window to that event
        ' type.
        TestData.Add(ConnStr, New EventType With {.ClusterCode = C, .PropertyCode = P, .EventTypeID = 1, .EventCategoryID = 1},
                     New EventRule With {.ClusterCode = C, .PropertyCode = P, .EventCategoryID = 1, .RuleID = 1, .RuleNumber = 1, .EventDays = 30})
        Dim Events = New HRService(ConnStr).GetPossibleAgeEvents(C, P)
        ' The single event expires on the coming birthday itself, today plus ten days.
        Assert.Equal(Today.AddDays(10), Events.Single().ExpiryDate.Value)
    End Sub

    ''' <summary>A monthly-paid employee of four years' service, and the auto-credited vacation type AL whose entitlement is 21 days a year, 30 from three years on.</summary>
    Private Sub SeedAutoCreditSetup()
        ' The seeded employee is made monthly-paid, type M, and his corporate start is set equal
        ' to his start date.
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            Dim Employee = Cxt.Set(Of Employee)().Single()
            Employee.EmployeeTypeCode = "M"
            Employee.CorporateStartDate = Employee.StartDate
            Cxt.SaveChanges()
        End Using
        ' Setup rows the auto credit reads, plus two entitlement bands for AL: rule 1 from 0
        ' service years and rule 2 from 3 service years.
        TestData.Add(ConnStr, New PaymentDuration With {.ClusterCode = C, .PaymentDurationCode = "M", .PaymentDurationName = "Monthly"},
                     New EmployeeType With {.ClusterCode = C, .PropertyCode = P, .EmployeeTypeCode = "M", .PaymentDurationCode = "M"},
                     New MainSetup With {.ClusterCode = C, .PropertyCode = P, .MonthDaysModeCode = "1", .PayrollCalculationModeID = 1},
                     New HRSetup With {.ClusterCode = C, .PropertyCode = P},
                     New PayrollSetup With {.ClusterCode = C, .PropertyCode = P}, New AttendanceSetup With {.ClusterCode = C, .PropertyCode = P},
                     New VacationType With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "AL", .MonthlyAutoCredit = True},
                     New VacationEntitlement With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "AL", .RuleNumber = 1, .ServiceYears = 0, .EntitlementDays = 21D, .ServiceYearsTypeID = 1},
                     New VacationEntitlement With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "AL", .RuleNumber = 2, .ServiceYears = 3, .EntitlementDays = 30D, .ServiceYearsTypeID = 1})
    End Sub

    <Fact>
    Public Sub CalculateEmployeeMonthlyAutoCreditByPayMonth_credits_a_twelfth_of_the_service_band_once_per_month()
        ' With four years of service the employee falls in the band from 3 years, 30 days a year.
        SeedAutoCreditSetup()
        ' Each run on a service of its own, with the employee and month a client read before, as the host serves a call.
        For Run = 1 To 2
            Dim Reader As New HRService(ConnStr)
            ' One service reads the employee and month, another performs the credit, so nothing is
            ' shared between the read and the write.
            Call New HRService(ConnStr).CalculateEmployeeMonthlyAutoCreditByPayMonth(Reader.GetEmployee(C, P, E), Reader.GetCurrentPayrollMonth(C, P), True)
        Next
        ' Single shows the second run for the same month added no further credit.
        Dim Credit = TestData.Stored(Of EmployeeVacation)(ConnStr).Single()
        ' The monthly credit is stored with the flag C.
        Assert.Equal("C", Credit.AdjustmentFlag)
        ' 30 days a year over 12 months gives 30 / 12 = 2.5 days; the 21-day band would have given
        ' 1.75.
        Assert.Equal(2.5D, Credit.VacationDays)
        ' The actual credit for 01/2024, read through a new service, equals the stored 2.5.
        Assert.Equal(2.5D, New HRService(ConnStr).GetEmployeeActualMonthlyAutoCreditByPayrollMonth(C, P, E, "01/2024", "AL"))
    End Sub

    <Fact>
    Public Sub InsertEmployeeVacation_takes_a_leave_from_the_balance_a_credit_gave()
        ' AL is accrued and checked against its balance here, so the later leave is accepted only
        ' because the credit is already stored.
        TestData.Add(ConnStr, New MainSetup With {.ClusterCode = C, .PropertyCode = P, .MonthDaysModeCode = "1"}, New AttendanceSetup With {.ClusterCode = C, .PropertyCode = P},
                     New VacationType With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "AL", .Accrued = True, .CheckAgainstVacationBalance = True})
        ' A credit of 10 days on 2 January, marked by the True after the day count.
        Call New HRService(ConnStr).InsertEmployeeVacation(C, P, E, "AL", #1/2/2024#, #1/2/2024#, False, 10D, True, "Credit", 1, True)
        ' A three-day leave from 15 to 17 January, passed as −3 days.
        Call New HRService(ConnStr).InsertEmployeeVacation(C, P, E, "AL", #1/15/2024#, #1/17/2024#, False, -3D, False, "Leave", 1, True)
        ' 10 − 3 = 7 remains after the leave.
        Assert.Equal(7D, New HRService(ConnStr).GetEmployeeVacationCurrentBalance(C, P, E, "AL"))
    End Sub

    ''' <summary>A credit from 30 December to 2 January is stored as its two calendar-month pieces, one in each year.</summary>
    <Fact>
    Public Sub InsertEmployeeVacation_splits_a_credit_across_the_new_year_into_one_piece_a_month()
        ' Here AL has neither balance checking nor auto credit.
        TestData.Add(ConnStr, New MainSetup With {.ClusterCode = C, .PropertyCode = P, .MonthDaysModeCode = "1"}, New AttendanceSetup With {.ClusterCode = C, .PropertyCode = P},
                     New VacationType With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "AL"})
        ' The overload taking an entity receives one 4-day credit from 30 December 2024 to 2
        ' January 2025.
        Call New HRService(ConnStr).InsertEmployeeVacation(New EmployeeVacation With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .VacationTypeCode = "AL", .AdjustmentFlag = "A",
                                                                                     .StartDate = #12/30/2024#, .EndDate = #1/2/2025#, .VacationDays = 4D, .Credit = True}, True)
        Dim Pieces = TestData.Stored(Of EmployeeVacation)(ConnStr).OrderBy(Function(V) V.StartDate).ToList()
        ' Sorted by start and flattened to start and end pairs, the pieces must be 30 to 31
        ' December and 1 to 2 January.
        Assert.Equal({#12/30/2024#, #12/31/2024#, #1/1/2025#, #1/2/2025#}, Pieces.SelectMany(Function(V) {V.StartDate, V.EndDate.Value}).ToArray())
    End Sub

    <Fact>
    Public Sub InsertEmployee_gives_a_new_hire_his_entitlement_and_annual_credit()
        ' The monthly type M and the AL bands come from this setup; AN is added below.
        SeedAutoCreditSetup()
        ' AN is credited by AutoCredit and has a single band of 14 days from 0 service years.
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "AN", .AutoCredit = True},
                     New VacationEntitlement With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "AN", .RuleNumber = 1, .ServiceYears = 0, .EntitlementDays = 14D, .ServiceYearsTypeID = 1})
        ' One hire on the month's first day, one later in the month.
        For Each Hire In {New With {.Number = "000002", .Start = #1/1/2024#}, New With {.Number = "000003", .Start = #1/11/2024#}}
            ' The two hires differ only in number and start day, the first day of January against
            ' 11 January.
            Dim Employee As New Employee With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = Hire.Number, .EmployeeTypeCode = "M", .EmployeeStateCode = "C",
                                               .GenderCode = "M", .CurrencyCode = "USD", .StartDate = Hire.Start, .CorporateStartDate = Hire.Start, .BirthDate = #1/1/1995#}
            ' Each hire goes through a new service.
            Call New HRService(ConnStr).InsertEmployee(Employee, "Payroll", False, True)
        Next
        For Each Number In {"000002", "000003"}
            ' Each hire gets an employee entitlement row of 14 days for AN, taken from the band,
            ' whatever his start day.
            Assert.Equal(14D, TestData.Stored(Of EmployeeVacationEntitlement)(ConnStr).Single(Function(V) V.EmployeeNumber = Number AndAlso V.VacationTypeCode = "AN").EntitlementDays)
            ' Each hire also gets one C credit of the full 14 days, not a share by start day.
            Assert.Equal(14D, TestData.Stored(Of EmployeeVacation)(ConnStr).Single(Function(V) V.EmployeeNumber = Number AndAlso V.AdjustmentFlag = "C").VacationDays)
        Next
    End Sub

    <Fact>
    Public Sub UpdateEmployee_moves_a_new_hires_credit_to_his_changed_start()
        SeedAutoCreditSetup()
        ' The same AN type and 14-day band as the previous test.
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "AN", .AutoCredit = True},
                     New VacationEntitlement With {.ClusterCode = C, .PropertyCode = P, .VacationTypeCode = "AN", .RuleNumber = 1, .ServiceYears = 0, .EntitlementDays = 14D, .ServiceYearsTypeID = 1})
        Dim Hire As New Employee With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = "000002", .EmployeeTypeCode = "M", .EmployeeStateCode = "C",
                                       .GenderCode = "M", .CurrencyCode = "USD", .StartDate = #1/1/2024#, .CorporateStartDate = #1/1/2024#, .BirthDate = #1/1/1995#}
        ' The insert creates the hire's AN credit at his start of 1 January.
        Call New HRService(ConnStr).InsertEmployee(Hire, "Payroll", False, True)
        ' The employee as a client sends him back: a plain object, his collections not loaded.
        Using Cxt As New Raldano.Daltedex.EntityFramework.DaltedexEntities(ConnStr)
            ' With proxies off and no tracking, the employee comes back as a plain detached object
            ' whose collections are not loaded.
            Cxt.Configuration.ProxyCreationEnabled = False
            Hire = Cxt.Set(Of Employee)().AsNoTracking().Single(Function(X) X.EmployeeNumber = "000002")
        End Using
        ' Only the start date changes, a week later.
        Hire.StartDate = #1/8/2024#
        Call New HRService(ConnStr).UpdateEmployee(Hire, "Payroll", Constants.EmployeeProfileDataSourceEnum.None, False, True)
        ' The hire's only vacation row now starts on 8 January.
        Assert.Equal(#1/8/2024#, TestData.Stored(Of EmployeeVacation)(ConnStr).Single(Function(V) V.EmployeeNumber = "000002").StartDate)
        ' A single AN balance row remains, so moving the credit leaves no second balance.
        Assert.Single(TestData.Stored(Of EmployeeVacationBalance)(ConnStr).Where(Function(B) B.EmployeeNumber = "000002" AndAlso B.VacationTypeCode = "AN"))
    End Sub

    <Fact>
    Public Sub GetEmployeeCalculatedMonthlyAutoCreditByPayrollMonth_takes_a_fixed_employee_entitlement_before_the_bands()
        SeedAutoCreditSetup()
        ' A fixed employee entitlement of 18 days for AL.
        TestData.Add(ConnStr, New EmployeeVacationEntitlement With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = E, .VacationTypeCode = "AL", .EntitlementDays = 18D, .Fixed = True})
        Dim Service As New HRService(ConnStr)
        ' 18 / 12 = 1.5 rather than 30 / 12 = 2.5 from the 3-year band, so the fixed entitlement
        ' is taken first.
        Assert.Equal(1.5D, Service.GetEmployeeCalculatedMonthlyAutoCreditByPayrollMonth(C, P, E, "AL", Service.GetCurrentPayrollMonth(C, P)))
        ' This getter only calculates: no vacation row is stored.
        Assert.Empty(TestData.Stored(Of EmployeeVacation)(ConnStr))
    End Sub

    ''' <summary>With December 2023 stored before the open month, the employee paid in it is current and one hired since is new.</summary>
    <Fact>
    Public Sub GetEmployeeState_gives_new_only_to_an_employee_without_a_payroll_in_the_previous_month()
        ' December 2023 is seeded as a posted month with a monthly payroll row for the seeded
        ' employee; employee 000002 starts on 10 January 2024 and has no such row.
        TestData.Add(ConnStr, New PayrollMonth With {.ClusterCode = C, .PropertyCode = P, .PayMonth = "12/2023", .Posted = True,
                                                     .FirstDate = #12/1/2023#, .LastDate = #12/31/2023#, .StartDate = #12/1/2023#, .EndDate = #12/31/2023#},
                     New MonthlyPayroll With {.ClusterCode = C, .PropertyCode = P, .PayMonth = "12/2023", .EmployeeNumber = E, .CurrencyCode = "USD"},
                     New Employee With {.ClusterCode = C, .PropertyCode = P, .EmployeeNumber = "000002", .EmployeeStateCode = "C", .GenderCode = "M", .CurrencyCode = "USD",
                                        .StartDate = #1/10/2024#, .BirthDate = #1/1/1995#})
        Dim Service As New HRService(ConnStr)
        Assert.Equal(Constants.EmployeeStateEnum.CurrentEmployee, Service.GetEmployeeState(C, P, E))
        Assert.Equal(Constants.EmployeeStateEnum.NewEmployee, Service.GetEmployeeState(C, P, "000002"))
    End Sub

End Class
