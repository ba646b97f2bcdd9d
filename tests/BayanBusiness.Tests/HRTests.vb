Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.ServicesHost
Imports Xunit

''' <summary>
''' Bayan HR through the HR service on the SQLite stand-in.
''' </summary>
Public Class HRTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so every test gets its own
    ''' connection string from TestData.NewConnectionString and seeds it in the constructor; no test
    ''' sees rows another test added.
    ''' </summary>
    Private ReadOnly ConnStr As String = TestData.NewConnectionString()

    ''' <summary>
    ''' Seeding the property here means every test starts with the cluster and property that
    ''' TestData.Cluster and TestData.Prop name, and the tests below add only the rows their own
    ''' case needs.
    ''' </summary>
    Public Sub New()
        TestData.SeedProperty(ConnStr)
    End Sub

    ''' <summary>
    ''' The details are built to pass every rule the refusal tests check: birth in 1990 is before
    ''' the start, the corporate start equals the start (1/1/2024), and the current salary equals
    ''' the start salary (1000). Each refusal test changes exactly one field so that only one rule
    ''' can fail. The number is passed in because the tests insert 000001 and 000012, and the length
    ''' test passes "01".
    ''' </summary>
    Private Shared Function NewMainDetails(Number As String) As MainDetails
        Return New MainDetails With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = Number,
                                     .EmployeeName1 = "Sami", .EmployeeName4 = "Haddad", .StartDate = #1/1/2024#, .CorporateStartDate = #1/1/2024#,
                                     .BirthDate = #5/5/1990#, .StartBasicSalary = 1000D, .CurrentBasicSalary = 1000D,
                                     .EmployeeTypeCode = "E", .CurrencyCode = "USD", .GenderCode = "M", .MaritalStateCode = "S", .ReligionCode = "R",
                                     .UnitID = 1, .OccupationCode = "OC", .GradeCode = "G1",
                                     .AttendanceDetails = New AttendanceDetails With {.DefaultShiftCode = "S1"}}
    End Function

    <Fact>
    Public Sub NewEmployeeWithARaiseAlreadyAppliedIsRefused()
        Dim View As MainDetails = NewMainDetails("000001")
        ' The starting salary stays 1000 while the current salary is 1200, so a new employee would
        ' arrive with a raise already applied, and the insert is expected to throw before anything
        ' is stored.
        View.CurrentBasicSalary = 1200D
        Dim Service As New HR(ConnStr)
        Assert.Throws(Of CurrenctBasicSalaryMustBeEqualToStartBasicSalaryException)(Sub() Service.InsertEmployeeMainDetails(View, 1))
    End Sub

    ''' <summary>
    ''' The insert and the update each on a service that the host creates for the call and releases
    ''' (its context disposed) once it has answered, as the services host serves them.
    ''' </summary>
    <Fact>
    Public Sub InsertedEmployeeIsUpdatedAndReadBackThroughTheProfileView()
        ' Both the insert and the update go through GetInstance and ReleaseInstance with no
        ' operation context, so each call gets a fresh HR and releases it afterwards. The reads in
        ' between use a plain new HR, so the update starts from what the store returned and not
        ' from the object that was inserted.
        Dim Host As New ServiceCallBehavior(GetType(HR), ConnStr)
        Dim Serve = Sub(Job As Action(Of HR))
                        Dim Service As HR = DirectCast(Host.GetInstance(Nothing), HR)
                        Job(Service)
                        Host.ReleaseInstance(Nothing, Service)
                    End Sub
        Serve(Sub(Service) Service.InsertEmployeeMainDetails(NewMainDetails("000001"), 1))

        ' Only the family name is changed on the view read back, so the update must carry every
        ' other field through unchanged.
        Dim Edited As MainDetails = New HR(ConnStr).GetEmployeeMainDetailsView(TestData.Cluster, TestData.Prop, "000001")
        Edited.EmployeeName4 = "Khoury"
        Serve(Sub(Service) Service.UpdateEmployeeMainDetails(Edited, 1))

        Dim Stored As MainDetails = New HR(ConnStr).GetEmployeeMainDetailsView(TestData.Cluster, TestData.Prop, "000001")
        Assert.Equal("Khoury", Stored.EmployeeName4)
        ' The salary is checked too, because the update must keep the current salary at 1000 when
        ' only a name changed.
        Assert.Equal(1000D, Stored.CurrentBasicSalary)
    End Sub

    <Fact>
    Public Sub DependantIsNumberedAndStored()
        ' SeedEmployee adds 000002, so the dependant has an existing employee. No dependant exists
        ' yet, so the first one is expected to receive number 1.
        TestData.SeedEmployee(ConnStr, "000002")
        Dim Service As New HR(ConnStr)
        Service.InsertEmployeeDependantMainDetails(New DependantMainDetails With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002",
                                                   .DependantTypeCode = "S", .DependantName = "Lina", .BirthDate = #2/2/2015#}, 1, True)

        ' Single also proves that exactly one dependant row was stored for the employee.
        Dim Stored As EmployeeDependant = New HR(ConnStr).GetEmployeeDependantsByEmployeeNumber(TestData.Cluster, TestData.Prop, "000002").Single()
        Assert.Equal(1, Stored.DependantNumber)
        Assert.True(Stored.EligibleForIncometaxExemption)
    End Sub

    <Fact>
    Public Sub DegreeIsReadBackThroughTheEducationView()
        TestData.SeedEmployee(ConnStr, "000002")
        ' The degree and the country are seeded first because the education view is expected to
        ' show their names (Bachelor, Lebanon), while the insert passes only the codes BA and LB.
        TestData.Add(ConnStr, New Degree With {.ClusterCode = TestData.Cluster, .DegreeCode = "BA", .DegreeName = "Bachelor"},
                     New Country With {.ClusterCode = TestData.Cluster, .CountryCode = "LB", .CountryName = "Lebanon"})
        Call New HR(ConnStr).InsertEmployeeDegree(TestData.Cluster, TestData.Prop, "000002", 2010, "LB", "BA", "Accounting", "LU", Nothing, Nothing, True)

        Dim Degree As Education = New HR(ConnStr).GetEmployeeEducationView(TestData.Cluster, TestData.Prop, "000002").Single()
        Assert.Equal("Bachelor", Degree.DegreeName)
        Assert.Equal("Lebanon", Degree.CountryName)
    End Sub

    <Fact>
    Public Sub PreviousJobIsReadBackThroughItsView()
        TestData.SeedEmployee(ConnStr, "000002")
        Call New HR(ConnStr).InsertEmployeePreviousJob(TestData.Cluster, TestData.Prop, "000002", #1/1/2015#, #12/31/2023#, "Bank", "Teller", "Resigned", Nothing, Nothing, True)

        ' Single proves that one previous job was stored. The end date is compared as well, so the
        ' insert must not shift or drop the date it was given.
        Dim Job As PreviousJob = New HR(ConnStr).GetEmployeePreviousJobsView(TestData.Cluster, TestData.Prop, "000002").Single()
        Assert.Equal("Bank", Job.Employer)
        Assert.Equal(#12/31/2023#, Job.EndDate)
    End Sub

    <Fact>
    Public Sub OfficialDocumentIsStoredOncePerType()
        TestData.SeedEmployee(ConnStr, "000002")
        ' A document type with code 1 is seeded, so the first insert has a valid type. This type
        ' does not require an expiry date, unlike the types in the two expiry tests further down.
        TestData.Add(ConnStr, New OfficialDocumentType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .DocumentTypeCode = 1, .DocumentTypeName = "Passport"})
        Dim Document As New EmployeeOfficialDocument With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002",
                                                           .DocumentTypeCode = 1, .DocumentNumber = "P123", .ExpiryDate = #1/1/2030#}
        Call New HR(ConnStr).InsertEmployeeOfficialDocument(Document)

        Assert.Equal("P123", New HR(ConnStr).GetEmployeeOfficialDocuments(TestData.Cluster, TestData.Prop, "000002").Single().DocumentNumber)
        ' This is the same employee and the same document type 1 with a different number (P999
        ' against P123). The service is expected to refuse it as a duplicate key, so each employee
        ' can hold one document per type whatever its number.
        Dim Again As New EmployeeOfficialDocument With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .DocumentTypeCode = 1, .DocumentNumber = "P999"}
        Assert.Throws(Of DuplicateKeyException)(Sub() Call New HR(ConnStr).InsertEmployeeOfficialDocument(Again))
    End Sub

    <Fact>
    Public Sub UnitMovementInTheCurrentMonthMovesTheEmployee()
        TestData.SeedEmployee(ConnStr, "000002")
        ' The new unit 2 is active and has occupation OC attached, which is the occupation the
        ' other tests give the employee. The move to unit 2 therefore has a matching occupation.
        TestData.Add(ConnStr, New AdminUnit With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .UnitID = 2, .UnitCode = "U2", .UnitName = "Sales", .UnitLevel = 1, .Active = True},
                     New UnitOccupation With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .UnitID = 2, .OccupationCode = "OC"})
        ' The unit part of the movement records the old unit 1 and the new unit 2. The detail with
        ' MovementTypeID 2 is added to the movement's details before the insert.
        Dim Movement As New EmployeeMovement With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .MovementID = 1, .MovementDate = #1/15/2024#,
                                                   .EmployeeMovementUnit = New EmployeeMovementUnit With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .MovementID = 1, .OldUnitID = 1, .NewUnitID = 2}}
        Movement.EmployeeMovementDetails.Add(New EmployeeMovementDetail With {.ClusterCode = TestData.Cluster, .MovementID = 1, .MovementTypeID = 2})
        Call New HR(ConnStr).InsertEmployeeMovement(Movement, 1)

        ' The effect is read from the employee row itself: after the movement its UnitID is
        ' expected to be 2 instead of 1.
        Assert.Equal(2, New HR(ConnStr).GetEmployee(TestData.Cluster, TestData.Prop, "000002").UnitID)
    End Sub

    <Fact>
    Public Sub VacationTakenIsDeductedFromTheBalance()
        TestData.SeedEmployee(ConnStr, "000002")
        ' The balance is built from a system-added credit of 10 days of the accrued type AN. The
        ' taken vacation below must bring the balance down from that figure.
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .VacationTypeCode = "AN", .VacationTypeName = "Annual", .Accrued = True},
                     New EmployeeVacation With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .VacationTypeCode = "AN", .AdjustmentFlag = "A",
                                                .StartDate = #1/1/2024#, .EndDate = #1/1/2024#, .VacationDays = 10D, .Credit = True, .AddedBySystem = True})
        ' The employee as a client sends him, read by another call.
        Call New HR(ConnStr).InsertEmployeeVacation(New HR(ConnStr).GetEmployee(TestData.Cluster, TestData.Prop, "000002"),
                                       New EmployeeVacation With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .VacationTypeCode = "AN", .AdjustmentFlag = "N",
                                                                  .StartDate = #1/10/2024#, .EndDate = #1/12/2024#, .VacationDays = -3D}, 1, False, True, True)

        Using Cxt As New BayanEntities(ConnStr)
            ' The balance is read straight from the context, so the check does not depend on any
            ' HR read method.
            Assert.Equal(7D, Cxt.EmployeeVacationBalances.Single(Function(B) B.EmployeeNumber = "000002" AndAlso B.VacationTypeCode = "AN").CurrentBalance)
        End Using
    End Sub

    <Fact>
    Public Sub ApprovedAttendanceIsPostedWithItsVacationDay()
        TestData.SeedEmployee(ConnStr, "000002")
        ' There are two approved sheets: 2 January is a worked day with 8 approved hours, and 3
        ' January is status V with sick type SK. Only the second one should turn into a vacation.
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .VacationTypeCode = "SK", .VacationTypeName = "Sick"},
                     New TKDailySheet With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .TKDate = #1/2/2024#, .ShiftCode = "S1", .ApprovedHours = 8D, .Approved = True},
                     New TKDailySheet With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .TKDate = #1/3/2024#, .ShiftCode = "S1", .VacationTypeCode = "SK", .TKDStatusCode = "V", .Approved = True})
        ' The list holds the single employee 000002. D1 is the document number that the posted
        ' vacation is expected to carry.
        Call New HR(ConnStr).PostAttendanceSheet(TestData.Cluster, TestData.Prop, TestData.Month, #1/1/2024#, #1/31/2024#, "D1", New List(Of String) From {"000002"}, 1, True)

        Using Cxt As New BayanEntities(ConnStr)
            ' Assert.All covers both sheets, so the worked day must be marked posted as well as
            ' the vacation day.
            Assert.All(Cxt.TKDailySheets.ToList(), Sub(S) Assert.True(S.Posted))
            Dim Vacation = Cxt.EmployeeVacations.Single()
            Assert.Equal({"SK", "D1"}, {Vacation.VacationTypeCode, Vacation.DocumentNumber})
            ' One sick day taken is stored as -1 day, with the same sign convention as the -3 in
            ' the balance test.
            Assert.Equal(-1D, Vacation.VacationDays)
        End Using
    End Sub

    <Fact>
    Public Sub MainDetailsOutOfOrderAreRefused()
        Dim Service As New HR(ConnStr)
        ' Here the birth date equals the start date (1/1/2024). The expected exception covers
        ' "greater than or equal", so the same day is already refused.
        Dim BornAfterStart As MainDetails = NewMainDetails("000001") : BornAfterStart.BirthDate = #1/1/2024#
        Assert.Throws(Of EmployeeBirthDateGreaterThanOrEqualEmployeeStartDateException)(Sub() Service.InsertEmployeeMainDetails(BornAfterStart, 1))
        ' Here the corporate start (1 February) is later than the start (1 January), which is
        ' refused.
        Dim LateCorporateStart As MainDetails = NewMainDetails("000001") : LateCorporateStart.CorporateStartDate = #2/1/2024#
        Assert.Throws(Of CorporateStartDateGreaterThanEmployeeStartDateException)(Sub() Service.InsertEmployeeMainDetails(LateCorporateStart, 1))
        ' The number "01" is refused for its length. The valid numbers used elsewhere have six
        ' characters.
        Dim ShortNumber As MainDetails = NewMainDetails("01")
        Assert.Throws(Of InvalidNumberOfCharctersException)(Sub() Service.InsertEmployeeMainDetails(ShortNumber, 1))
    End Sub

    <Fact>
    Public Sub NoVacationIsTakenWhileHumanResourcesIsBlocked()
        TestData.SeedEmployee(ConnStr, "000002")
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .VacationTypeCode = "SK", .VacationTypeName = "Sick"})
        Using Cxt As New BayanEntities(ConnStr)
            ' The block is set directly on the single Property row, so the refusal comes from that
            ' flag alone and not from any rights of the user.
            Cxt.Set(Of [Property])().Single().HRBlocked = True
            Cxt.SaveChanges()
        End Using
        Dim Service As New HR(ConnStr)
        ' This is a one-day sick vacation that would otherwise be valid. The insert is expected to
        ' fail only because human resources is blocked.
        Dim Vacation As New EmployeeVacation With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .VacationTypeCode = "SK", .AdjustmentFlag = "N",
                                                   .StartDate = #1/10/2024#, .EndDate = #1/10/2024#, .VacationDays = -1D}
        Assert.Throws(Of HumanResourcesIsBlockedException)(Sub() Service.InsertEmployeeVacation(Service.GetEmployee(TestData.Cluster, TestData.Prop, "000002"), Vacation, 1, False, True, True))
    End Sub

    <Fact>
    Public Sub VacationsAgainstTheRulesAreRefused()
        TestData.SeedEmployee(ConnStr, "000002")
        ' AN is checked against a balance of 5 days. SK is an existing sick vacation from 10 to 12
        ' January, and it is the vacation that the overlap case collides with.
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .VacationTypeCode = "AN", .VacationTypeName = "Annual", .Accrued = True, .CheckAgainstVacationBalance = True},
                     New VacationType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .VacationTypeCode = "SK", .VacationTypeName = "Sick"},
                     New EmployeeVacationBalance With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .VacationTypeCode = "AN", .CurrentBalance = 5D},
                     New EmployeeVacation With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .VacationTypeCode = "SK", .AdjustmentFlag = "N",
                                                .StartDate = #1/10/2024#, .EndDate = #1/12/2024#, .VacationDays = -3D})
        Dim Service As New HR(ConnStr)
        Dim Employee As Employee = Service.GetEmployee(TestData.Cluster, TestData.Prop, "000002")
        ' Days are counted inclusive and made negative. For example, 20 to 25 January gives (25 -
        ' 20) + 1 = 6 days, so VacationDays is -6.
        Dim Annual = Function(StartDate As Date, EndDate As Date) New EmployeeVacation With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .VacationTypeCode = "AN",
                                                                                             .AdjustmentFlag = "N", .StartDate = StartDate, .EndDate = EndDate, .VacationDays = -CDec((EndDate - StartDate).TotalDays + 1)}

        ' This vacation starts in December 2023. The expected exception marks that month as
        ' closed, so the start is refused before any balance check.
        Assert.Throws(Of VacationStartDateInClosedMonthException)(Sub() Service.InsertEmployeeVacation(Employee, Annual(#12/28/2023#, #12/29/2023#), 1, False, True, True))
        ' Six days against a balance of 5 exceeds the balance.
        Assert.Throws(Of ExceedCurrentBalanceException)(Sub() Service.InsertEmployeeVacation(Employee, Annual(#1/20/2024#, #1/25/2024#), 1, False, True, True))
        ' Three days fit the balance of 5. However, 11 to 13 January overlaps the sick days from
        ' 10 to 12 January, so the overlap rule refuses it.
        Assert.Throws(Of VacationOverlappingException)(Sub() Service.InsertEmployeeVacation(Employee, Annual(#1/11/2024#, #1/13/2024#), 1, False, True, True))
    End Sub

    <Fact>
    Public Sub ASecondMovementOnTheSameDateIsRefused()
        TestData.SeedEmployee(ConnStr, "000002")
        ' The stored movement 1 is on 15 January. The new movement 2 uses the same date, so it
        ' differs only by its ID and is refused for the date.
        TestData.Add(ConnStr, New EmployeeMovement With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .MovementID = 1, .MovementDate = #1/15/2024#})
        Dim Movement As New EmployeeMovement With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .MovementID = 2, .MovementDate = #1/15/2024#}

        Assert.Throws(Of DuplicateMovementDateException)(Sub() Call New HR(ConnStr).InsertEmployeeMovement(Movement, 1))
    End Sub

    ''' <summary>
    ''' The user may post vacations (flag 0) but not work while timekeeping is blocked (flag 11): each
    ''' right reads its own flag.
    ''' </summary>
    <Fact>
    Public Sub NoAttendanceIsPostedWhileTimekeepingIsBlocked()
        TestData.SeedEmployee(ConnStr, "000002")
        Using Cxt As New BayanEntities(ConnStr)
            ' TKBlocked is set, and UserFlags becomes "1". Only position 0 (vacation posting, per
            ' the summary) is set, and the string ends before position 11. The user therefore
            ' lacks the right to post work while timekeeping is blocked.
            Cxt.Set(Of [Property])().Single().TKBlocked = True
            Cxt.Set(Of UserProperty)().Single().UserFlags = "1"
            Cxt.SaveChanges()
        End Using

        ' The same call as in the approved attendance test, with the same dates, document and
        ' employee, is expected to throw here.
        Assert.Throws(Of TimeKeepingIsBlockedException)(Sub() Call New HR(ConnStr).PostAttendanceSheet(TestData.Cluster, TestData.Prop, TestData.Month, #1/1/2024#, #1/31/2024#, "D1", New List(Of String) From {"000002"}, 1, True))
    End Sub

    ''' <summary>
    ''' A user whose flags allow overtime posting (flag 5) and nothing else posts the approved
    ''' overtime of the employee's 16 January sheet.
    ''' </summary>
    <Fact>
    Public Sub ApprovedOvertimeIsPostedByAUserAllowedToPostIt()
        TestData.SeedEmployee(ConnStr, "000002")
        TestData.SeedPayrollSetup(ConnStr)
        ' PopulateDailySheetByEmployeeNumber of the timekeeping service is run first, so the
        ' month's daily sheet rows exist. The test then edits the row of 16 January instead of
        ' adding one itself.
        Call New Raldano.Bayan.Business.TK.TK(ConnStr).PopulateDailySheetByEmployeeNumber(TestData.Cluster, TestData.Prop, "000002", TestData.Month, TestData.Month)
        TestData.Add(ConnStr, New OvertimeType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .OTTypeCode = "N", .OTTypeName = "Normal", .OTRate = 1.5D},
                     New OvertimeSetup With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop})
        Using Cxt As New BayanEntities(ConnStr)
            ' UserFlags "000001" has position 5 set and nothing else.
            Cxt.Set(Of UserProperty)().Single().UserFlags = "000001"
            ' The shift's overtime rate hours are set to 8. The shift is read with Single, so the
            ' seed holds exactly one shift.
            Cxt.Set(Of TKShift)().Single().OTRateHours = 8D
            With Cxt.TKDailySheets.Single(Function(S) S.TKDate = #1/16/2024#)
                ' The 16 January sheet is approved with 10 hours and marked with overtime type N
                ' and 2 overtime hours. These 2 hours are the value the posted overtime must
                ' carry.
                .Approved = True : .ApprovedHours = 10D : .TKDStatusCode = "A" : .OTTypeCode = "N" : .OTHours = 2D
            End With
            Cxt.SaveChanges()
        End Using

        ' The posting covers only 16 January. OT1 becomes the overtime's document number.
        Call New HR(ConnStr).PostOvertimeSheetInOneDate(TestData.Cluster, TestData.Prop, TestData.Month, #1/1/2024#, #1/31/2024#, #1/16/2024#, "OT1", New List(Of String) From {"000002"}, 1, True)

        Using Cxt As New BayanEntities(ConnStr)
            Dim Overtime = Cxt.Set(Of Overtime)().Single()
            ' The document number and the type code are compared as one array, so a failure shows
            ' both values.
            Assert.Equal({"OT1", "N"}, {Overtime.DocumentNumber, Overtime.OTTypeCode})
            Assert.Equal(2D, Overtime.OTHours)
        End Using
    End Sub

    ''' <summary>
    ''' The user sees type E in a second property too; only this property's row decides.
    ''' </summary>
    <Fact>
    Public Sub NewEmployeeIsAddedByAUserWhoSeesHisTypeInTwoProperties()
        ' These rows add rights in a second property P2 for user 1, with employee type E visible
        ' there too. If the check read every row of the user instead of only the current
        ' property's row, two matches would be found.
        TestData.Add(ConnStr, New UserProperty With {.ClusterCode = TestData.Cluster, .UserID = 1, .PropertyCode = "P2"},
                     New UserEmployeeType With {.ClusterCode = TestData.Cluster, .UserID = 1, .PropertyCode = "P2", .EmployeeTypeCode = "E"})
        Call New HR(ConnStr).InsertEmployeeMainDetails(NewMainDetails("000001"), 1)

        ' NotNull shows that the insert stored the employee and did not throw.
        Assert.NotNull(New HR(ConnStr).GetEmployee(TestData.Cluster, TestData.Prop, "000001"))
    End Sub

    ''' <summary>
    ''' With no TK number size the employee number itself, as a number, is the default TK number.
    ''' </summary>
    <Fact>
    Public Sub EmployeeNumberIsTheDefaultTKNumberWithoutASize()
        Using Cxt As New BayanEntities(ConnStr)
            With Cxt.Set(Of AttendanceSetup)().Single()
                ' UseEmployeeNumberAsTKNumberByDefault together with TKNumberSize 0 is the case
                ' the summary names. The single AttendanceSetup row is edited in place.
                .UseEmployeeNumberAsTKNumberByDefault = True
                .TKNumberSize = 0
            End With
            Cxt.SaveChanges()
        End Using
        Call New HR(ConnStr).InsertEmployeeMainDetails(NewMainDetails("000012"), 1)

        ' "000012" read as a number gives 12, so the leading zeros are dropped and the TK number
        ' is "12".
        Assert.Equal("12", New HR(ConnStr).GetEmployee(TestData.Cluster, TestData.Prop, "000012").TKNumber)
    End Sub

    ''' <summary>
    ''' The credit sheet, saved again with two more days after the credit of 10 January, credits
    ''' all three days in one vacation.
    ''' </summary>
    <Fact>
    Public Sub CreditSheetExtendedPastAStoredCreditCreditsEveryDay()
        TestData.SeedEmployee(ConnStr, "000002")
        ' The stored credit covers only 10 January as one day (AdjustmentFlag D, Credit).
        ' CreditFactor 1 makes each day credited count as one day.
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .VacationTypeCode = "CR", .VacationTypeName = "Credit", .CreditFactor = 1D},
                     New EmployeeVacation With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .VacationTypeCode = "CR", .AdjustmentFlag = "D",
                                                .StartDate = #1/10/2024#, .EndDate = #1/10/2024#, .VacationDays = 1D, .Credit = True})
        ' The sheet maps each date to a vacation type code. The stored day 10 January is repeated,
        ' and 11 and 12 January are new.
        Dim Sheet As New Dictionary(Of Date, String) From {{#1/10/2024#, "CR"}, {#1/11/2024#, "CR"}, {#1/12/2024#, "CR"}}
        ' This overload passes "Timekeeping" before the final flag. The test beside another
        ' vacation below calls the overload without it.
        Call New HR(ConnStr).SaveCreditVacationSheet(TestData.Cluster, TestData.Prop, TestData.Month, #1/1/2024#, #1/31/2024#, "000002", Sheet, 1, "Timekeeping", True)

        Using Cxt As New BayanEntities(ConnStr)
            ' Single proves that the extension grew the stored credit into one row instead of
            ' adding a second one. Its end date moves to 12 January, giving 3 days × factor 1 = 3.
            Dim Credit = Cxt.EmployeeVacations.Single()
            Assert.Equal(#1/12/2024#, Credit.EndDate.Value)
            Assert.Equal(3D, Credit.VacationDays)
        End Using
    End Sub

    ''' <summary>
    ''' The timekeeping credit sheet of an employee who already took a sick day stores its credit.
    ''' </summary>
    <Fact>
    Public Sub TimekeepingCreditSheetIsSavedBesideAnotherVacation()
        TestData.SeedEmployee(ConnStr, "000002")
        ' The existing sick day on 3 January has nothing to do with the credit days. The credit
        ' must still be stored when another vacation of the employee exists.
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .VacationTypeCode = "CR", .VacationTypeName = "Credit", .CreditFactor = 1D},
                     New VacationType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .VacationTypeCode = "SK", .VacationTypeName = "Sick"},
                     New EmployeeVacation With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .VacationTypeCode = "SK", .AdjustmentFlag = "N",
                                                .StartDate = #1/3/2024#, .EndDate = #1/3/2024#, .VacationDays = -1D})
        Dim Sheet As New Dictionary(Of Date, String) From {{#1/10/2024#, "CR"}, {#1/11/2024#, "CR"}}
        ' Two sheet days, 10 and 11 January, at factor 1 give a credit of 2 days starting 10
        ' January.
        Call New HR(ConnStr).SaveCreditVacationSheet(TestData.Cluster, TestData.Prop, TestData.Month, #1/1/2024#, #1/31/2024#, "000002", Sheet, 1, True)

        Using Cxt As New BayanEntities(ConnStr)
            ' The credit is picked by its type code because the sick vacation is also in the
            ' table.
            Dim Credit = Cxt.EmployeeVacations.Single(Function(V) V.VacationTypeCode = "CR")
            Assert.Equal({#1/10/2024#, #1/11/2024#}, {Credit.StartDate, Credit.EndDate.Value})
            Assert.Equal(2D, Credit.VacationDays)
        End Using
    End Sub

    ''' <summary>
    ''' A ticket entitlement movement that changes only a dependant's months per ticket.
    ''' </summary>
    <Fact>
    Public Sub DependantTicketEntitlementMovementAloneIsSaved()
        TestData.SeedEmployee(ConnStr, "000002")
        ' The dependant starts with 24 months per ticket. The movement below must lower this to
        ' 12.
        TestData.Add(ConnStr, New EmployeeDependant With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .DependantNumber = 1,
                                                          .DependantTypeCode = "S", .DependantName = "Lina", .BirthDate = #2/2/2015#, .MonthsPerTicketEntitlement = 24})
        Dim Movement As New EmployeeMovement With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .MovementID = 1, .MovementDate = #1/15/2024#}
        ' Only the dependant's ticket entitlement changes: the old value 24 and the new value 12.
        ' There is no unit, salary or other part, and the detail carries MovementTypeID 8.
        Movement.EmployeeMovementDependantTicketEntitlements.Add(New EmployeeMovementDependantTicketEntitlement With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002",
                                                                 .MovementID = 1, .DependantNumber = 1, .OldMonthsPerTicketEntitlement = 24, .NewMonthsPerTicketEntitlement = 12})
        Movement.EmployeeMovementDetails.Add(New EmployeeMovementDetail With {.ClusterCode = TestData.Cluster, .MovementID = 1, .MovementTypeID = 8})
        Call New HR(ConnStr).InsertEmployeeMovement(Movement, 1)

        ' The result is read from the dependant itself, so the insert must apply the change and
        ' not only record the movement.
        Assert.Equal(12, New HR(ConnStr).GetEmployeeDependant(TestData.Cluster, TestData.Prop, "000002", 1).MonthsPerTicketEntitlement)
    End Sub

    <Fact>
    Public Sub SuspensionOfAnotherEmployeeIsNotUpdated()
        TestData.SeedEmployee(ConnStr, "000002")
        TestData.SeedEmployee(ConnStr, "000003")
        ' Suspension 1 belongs to 000003 only. Employee 000002 has no suspension with that ID.
        TestData.Add(ConnStr, New EmployeeSuspension With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000003", .SuspensionID = 1, .StartDate = #1/10/2024#, .EndDate = #1/12/2024#})

        ' The update names employee 000002 with suspension ID 1. It is expected to find nothing
        ' and throw rather than edit the other employee's row.
        Assert.Throws(Of EntityNotExistException)(Sub() Call New HR(ConnStr).UpdateEmployeeSuspension(TestData.Cluster, TestData.Prop, "000002", 1, #1/20/2024#, #1/22/2024#, 1))
        Using Cxt As New BayanEntities(ConnStr)
            Dim Stored = Cxt.EmployeeSuspensions.Single()
            ' The stored row keeps its employee and its start date of 10 January, so the failed
            ' update wrote nothing.
            Assert.Equal("000003", Stored.EmployeeNumber)
            Assert.Equal(#1/10/2024#, Stored.StartDate)
        End Using
    End Sub

    ''' <summary>
    ''' December 2023 is posted; a suspension that starts in it keeps its start date.
    ''' </summary>
    <Fact>
    Public Sub SuspensionStartInAClosedMonthIsNotMovedOut()
        TestData.SeedEmployee(ConnStr, "000002")
        ' December 2023 is marked posted with its full dates. The suspension starts on 10
        ' December, inside that posted month, and has no end date.
        TestData.Add(ConnStr, New PayrollMonth With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .PayMonth = "12/2023", .Posted = True,
                                                     .FirstDate = #12/1/2023#, .LastDate = #12/31/2023#, .StartDate = #12/1/2023#, .EndDate = #12/31/2023#, .MonthCalendarDays = 31, .MonthPayrollDays = 30},
                     New EmployeeSuspension With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .SuspensionID = 1, .StartDate = #12/10/2023#})
        Using Cxt As New BayanEntities(ConnStr)
            ' The employee's start is moved to 1 November 2023, so the suspension starting on 10
            ' December comes after the start. The only rule left to break is the closed month.
            Cxt.Set(Of Employee)().Single().StartDate = #11/1/2023#
            Cxt.SaveChanges()
        End Using

        ' The start would move from 10 December to 10 January, out of the posted month, and this
        ' is expected to be refused.
        Assert.Throws(Of EmployeeSuspensionStartDateInClosedMonthCantBeModifiedException)(Sub() Call New HR(ConnStr).UpdateEmployeeSuspension(TestData.Cluster, TestData.Prop, "000002", 1, #1/10/2024#, Nothing, 1))
    End Sub

    ''' <summary>
    ''' Overtime paid in money (2 hours) beside accrued overtime (4 hours at 8 rate hours a day):
    ''' only the accrued half day is credited as vacation.
    ''' </summary>
    <Fact>
    Public Sub PaidOvertimeIsNotCreditedAsVacation()
        TestData.SeedEmployee(ConnStr, "000002")
        TestData.SeedPayrollSetup(ConnStr)
        TestData.Add(ConnStr, New OvertimeType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .OTTypeCode = "N", .OTTypeName = "Normal", .OTRate = 1.5D},
                     New OvertimeSetup With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop},
                     New VacationType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .VacationTypeCode = "OV", .VacationTypeName = "Overtime"})
        Using Cxt As New BayanEntities(ConnStr)
            Cxt.Set(Of AttendanceSetup)().Single().OvertimeVacationTypeCode = "OV"
            Cxt.Set(Of TKShift)().Single().OTRateHours = 8D
            Cxt.SaveChanges()
        End Using
        ' Document D1 holds 2 hours with the accrual flag False, so it is paid in money. The
        ' vacation type OV is set as the overtime vacation type in the setup above.
        Call New HR(ConnStr).InsertOvertime(TestData.Cluster, TestData.Prop, TestData.Month, #1/16/2024#, "D1", "000002", "N", 1.5D, 2D, False, 1, True)
        ' Document D2 holds 4 hours with the flag True. At 8 rate hours a day this is 4 / 8 = 0.5
        ' day of credit.
        Call New HR(ConnStr).InsertOvertime(TestData.Cluster, TestData.Prop, TestData.Month, #1/17/2024#, "D2", "000002", "N", 1.5D, 4D, True, 1, True)

        Using Cxt As New BayanEntities(ConnStr)
            ' Single shows that D1 created no vacation row, and the one row from D2 holds 0.5 day.
            Assert.Equal(0.5D, Cxt.EmployeeVacations.Single().VacationDays)
        End Using
    End Sub

    ''' <summary>
    ''' A prepayment vacation of one day is split into the one piece of that day.
    ''' </summary>
    <Fact>
    Public Sub OneDayPrepaymentVacationIsSplitIntoItsDay()
        TestData.SeedEmployee(ConnStr, "000002")
        ' The annual type AN is accrued. No balance or vacation is seeded, so the split depends
        ' only on the dates.
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .VacationTypeCode = "AN", .VacationTypeName = "Annual", .Accrued = True})

        ' This is a one-day range, from 10 January to 10 January.
        Dim Pieces = New HR(ConnStr).GetSplittedEmployeePrepaymentVacationsView(TestData.Cluster, TestData.Prop, "000002", "AN", #1/10/2024#, #1/10/2024#, False, False, "Prepaid")
        ' Assert.Single both checks that there is exactly one piece and returns it for the date
        ' checks.
        Dim Piece = Assert.Single(Pieces)
        Assert.Equal({#1/10/2024#, #1/10/2024#}, {Piece.StartDate, Piece.EndDate.Value})
    End Sub

    ''' <summary>
    ''' An employee terminated in November 2024 whose termination is calculated in February 2025
    ''' earns November's auto credit (24 days a year: 2) and one more for each of the three months
    ''' to February.
    ''' </summary>
    <Fact>
    Public Sub TerminationCalculatedInTheNextYearAddsTheRemainingMonthsCredit()
        TestData.SeedEmployee(ConnStr, "000002")
        ' November 2024 has 30 calendar and 30 payroll days. The month object is kept because the
        ' test also passes it to the calculation.
        Dim November As New PayrollMonth With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .PayMonth = "11/2024",
                                               .FirstDate = #11/1/2024#, .LastDate = #11/30/2024#, .StartDate = #11/1/2024#, .EndDate = #11/30/2024#,
                                               .MonthCalendarDays = 30, .MonthPayrollDays = 30}
        ' The single entitlement band covers 0 to 99 years with 24 days a year. The employee falls
        ' in it whatever his service, and one month's auto credit is 24 / 12 = 2 days.
        TestData.Add(ConnStr, November,
                     New VacationType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .VacationTypeCode = "AN", .VacationTypeName = "Annual", .MonthlyAutoCredit = True},
                     New Raldano.Bayan.Entities.VacationEntitlement With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .VacationTypeCode = "AN", .RuleNumber = 1, .ServiceYears = 0, .ToYear = 99, .EntitlementDays = 24D},
                     New CareerTermination With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .MovementDate = #11/15/2024#, .TerminationCalculationDate = #2/15/2025#})
        Using Cxt As New BayanEntities(ConnStr)
            ' AllowFutureTerminationCalculation is switched on, so a calculation date of 15
            ' February 2025, after the termination of 15 November 2024, is allowed.
            Cxt.Set(Of PayrollSetup)().Single().AllowFutureTerminationCalculation = True
            With Cxt.Set(Of Employee)().Single(Function(E) E.EmployeeNumber = "000002")
                ' State T with a termination date of 15 November 2024 matches the termination
                ' record added above.
                .EmployeeStateCode = "T"
                .TerminationDate = #11/15/2024#
            End With
            Cxt.SaveChanges()
        End Using

        ' November's 2 days plus 2 days each for December, January and February gives 2 + 3 × 2 =
        ' 8.
        Assert.Equal(8D, New HR(ConnStr).GetEmployeeCalculatedMonthlyAutoCreditByPayrollMonth(TestData.Cluster, TestData.Prop, "000002", "AN", November))
    End Sub

    ''' <summary>
    ''' Overtime entered for an employee whose shift gives no overtime rate hours is saved, at the
    ''' zero pay rate that goes with its zero days.
    ''' </summary>
    <Fact>
    Public Sub OvertimeOnAShiftWithoutOvertimeRateHoursIsSaved()
        TestData.SeedEmployee(ConnStr, "000002")
        TestData.SeedPayrollSetup(ConnStr)
        TestData.Add(ConnStr, New OvertimeType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .OTTypeCode = "N", .OTTypeName = "Normal", .OTRate = 1.5D},
                     New OvertimeSetup With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop})
        ' The document holds 2 hours with the accrual flag False. The shift's overtime rate hours
        ' are not set in this test, unlike in the other overtime tests.
        Call New HR(ConnStr).InsertOvertime(TestData.Cluster, TestData.Prop, TestData.Month, #1/16/2024#, "OT1", "000002", "N", 1.5D, 2D, False, 1, True)

        Using Cxt As New BayanEntities(ConnStr)
            Dim Overtime = Cxt.Set(Of Overtime)().Single()
            ' The hours are kept at 2 while the pay rate stored is 0.
            Assert.Equal({2D, 0D}, {Overtime.OTHours, Overtime.PayRate})
        End Using
    End Sub

    ''' <summary>
    ''' While human resources is blocked, a login employee whose flags allow blocking it (flag 12)
    ''' changes an allowance's amount.
    ''' </summary>
    <Fact>
    Public Sub AllowanceIsUpdatedWhileHumanResourcesIsBlockedByALoginEmployeeAllowedToBlockIt()
        TestData.SeedEmployee(ConnStr, "000002")
        TestData.Add(ConnStr, New Allowance With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .AllowanceCode = "HA", .AllowanceName = "Housing"},
                     New EmployeeAllowance With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .AllowanceCode = "HA", .AllowanceAmount = 100D, .StartDate = #1/1/2024#},
                     New EmployeeProperty With {.ClusterCode = TestData.Cluster, .EmployeePropertyCode = TestData.Prop, .EmployeeNumber = "000001", .PropertyCode = TestData.Prop, .EmployeeFlags = "0000000000001"})
        Using Cxt As New BayanEntities(ConnStr)
            Cxt.Set(Of [Property])().Single().HRBlocked = True
            Cxt.SaveChanges()
        End Using
        ' The amount changes from 100 to 150 for allowance HA that started on 1 January. The last
        ' two arguments name the login employee's property and number (000001), and the right to
        ' act during the block is read from that employee's flags.
        Call New HR(ConnStr).UpdateEmployeeAllowance(TestData.Cluster, TestData.Prop, "000002", "HA", #1/1/2024#, Nothing, 150D, "HA", True, TestData.Prop, "000001")

        Using Cxt As New BayanEntities(ConnStr)
            ' The single allowance row now holds 150, so the update went through despite
            ' HRBlocked.
            Assert.Equal(150D, Cxt.Set(Of EmployeeAllowance)().Single().AllowanceAmount)
        End Using
    End Sub

    ''' <summary>
    ''' A day cleared in the middle of a stored five-day credit leaves the days before it and the
    ''' days after it as two credits.
    ''' </summary>
    <Fact>
    Public Sub CreditSheetDayClearedInsideACreditSplitsIt()
        TestData.SeedEmployee(ConnStr, "000002")
        ' The stored credit runs from 10 to 14 January, which is 5 days at factor 1.
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .VacationTypeCode = "CR", .VacationTypeName = "Credit", .CreditFactor = 1D},
                     New EmployeeVacation With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .VacationTypeCode = "CR", .AdjustmentFlag = "D",
                                                .StartDate = #1/10/2024#, .EndDate = #1/14/2024#, .VacationDays = 5D, .Credit = True})
        ' A Nothing type for 12 January means the day is cleared. No other day of the sheet is
        ' sent.
        Dim Sheet As New Dictionary(Of Date, String) From {{#1/12/2024#, Nothing}}
        Call New HR(ConnStr).SaveCreditVacationSheet(TestData.Cluster, TestData.Prop, TestData.Month, #1/1/2024#, #1/31/2024#, "000002", Sheet, 1, "Timekeeping", True)

        Using Cxt As New BayanEntities(ConnStr)
            Dim Credits = Cxt.EmployeeVacations.OrderBy(Function(V) V.StartDate).ToList()
            ' The rows are sorted by start date before their start and end dates are flattened in
            ' order: 10 and 11 January, then 13 and 14 January.
            Assert.Equal({#1/10/2024#, #1/11/2024#, #1/13/2024#, #1/14/2024#}, Credits.SelectMany(Function(V) {V.StartDate, V.EndDate.Value}).ToArray())
            ' Each piece is 2 days, so 5 days minus the one cleared leaves 4 in total.
            Assert.Equal({2D, 2D}, Credits.Select(Function(V) V.VacationDays).ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' A language and a nationality dropped from the personal information view are no longer
    ''' linked to the employee once it is saved; the ones kept stay.
    ''' </summary>
    <Fact>
    Public Sub LanguageAndNationalityDroppedFromThePersonalInformationAreRemoved()
        TestData.SeedEmployee(ConnStr, "000002")
        ' The employee starts with two languages (EN, FR) and two nationalities (LB, FR). The
        ' language and country rows are seeded first so the personal information view can list
        ' them.
        TestData.Add(ConnStr, New Language With {.ClusterCode = TestData.Cluster, .LanguageCode = "EN", .LanguageName = "English"},
                     New Language With {.ClusterCode = TestData.Cluster, .LanguageCode = "FR", .LanguageName = "French"},
                     New Country With {.ClusterCode = TestData.Cluster, .CountryCode = "LB", .CountryName = "Lebanon"},
                     New Country With {.ClusterCode = TestData.Cluster, .CountryCode = "FR", .CountryName = "France"},
                     New EmployeeLanguage With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .LanguageCode = "EN"},
                     New EmployeeLanguage With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .LanguageCode = "FR"},
                     New EmployeeNationality With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .NationalityCode = "LB"},
                     New EmployeeNationality With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .NationalityCode = "FR"})
        Dim View = New HR(ConnStr).GetEmployeePersonalInformationView(TestData.Cluster, TestData.Prop, "000002")
        ' The French entries are removed from the view's lists in memory only. Saving the view
        ' must then delete the links that are no longer in it.
        View.Languages.RemoveAll(Function(L) L.LanguageCode = "FR")
        View.OtherNationalities.RemoveAll(Function(C) C.CountryCode = "FR")
        Call New HR(ConnStr).UpdateEmployeePersonalInformation(View)

        Using Cxt As New BayanEntities(ConnStr)
            ' Single proves that the French rows were deleted and the kept ones were not
            ' duplicated.
            Assert.Equal("EN", Cxt.Set(Of EmployeeLanguage)().Single().LanguageCode)
            Assert.Equal("LB", Cxt.Set(Of EmployeeNationality)().Single().NationalityCode)
        End Using
    End Sub

    ''' <summary>
    ''' With December 2023 posted, the employee paid in it is current and the one who was not is
    ''' newly hired.
    ''' </summary>
    <Fact>
    Public Sub EmployeePaidInThePreviousMonthIsCurrentAndOneNotPaidIsNewlyHired()
        TestData.SeedEmployee(ConnStr, "000002")
        TestData.SeedEmployee(ConnStr, "000003")
        ' December 2023 is marked posted, and a payroll row for that month exists only for 000002.
        ' Employee 000003 has no pay in it.
        TestData.Add(ConnStr, New PayrollMonth With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .PayMonth = "12/2023", .Posted = True,
                                                     .FirstDate = #12/1/2023#, .LastDate = #12/31/2023#, .StartDate = #12/1/2023#, .EndDate = #12/31/2023#},
                     New MonthlyPayroll With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .PayMonth = "12/2023", .EmployeeNumber = "000002",
                                              .UnitID = 1, .PayrollUnitID = 1, .EmployeeTypeCode = "E", .CurrencyCode = "USD"})
        Dim Service As New HR(ConnStr)
        ' The two employees differ only by that payroll row, so the state is decided by whether
        ' the employee was paid in the previous posted month.
        Assert.Equal(Constants.EmployeeStateEnum.Current, Service.GetEmployeeState(TestData.Cluster, TestData.Prop, "000002"))
        Assert.Equal(Constants.EmployeeStateEnum.NewlyHired, Service.GetEmployeeState(TestData.Cluster, TestData.Prop, "000003"))
    End Sub

    ''' <summary>
    ''' An employee with four and a half years of service on 1 January 2024 gets the days of the band
    ''' of 0 to 4 years, not the next band's from 5 years.
    ''' </summary>
    <Fact>
    Public Sub EntitlementOfAServiceBetweenTwoBandsIsTheLowerBands()
        TestData.SeedEmployee(ConnStr, "000002")
        ' This type uses AutoCredit. The bands are 0 to 4 years with 14 days and 5 to 10 years
        ' with 21 days, which leaves a gap between 4 and 5 years.
        TestData.Add(ConnStr, New VacationType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .VacationTypeCode = "AN", .VacationTypeName = "Annual", .AutoCredit = True},
                     New Raldano.Bayan.Entities.VacationEntitlement With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .VacationTypeCode = "AN", .RuleNumber = 1, .ServiceYears = 0, .ToYear = 4, .EntitlementDays = 14D},
                     New Raldano.Bayan.Entities.VacationEntitlement With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .VacationTypeCode = "AN", .RuleNumber = 2, .ServiceYears = 5, .ToYear = 10, .EntitlementDays = 21D})
        Using Cxt As New BayanEntities(ConnStr)
            ' A start on 1 July 2019 gives 4.5 years of service on 1 January 2024. This falls
            ' inside the gap above 4 years and below 5.
            Cxt.Set(Of Employee)().Single().StartDate = #7/1/2019#
            Cxt.SaveChanges()
        End Using
        Dim Service As New HR(ConnStr)
        ' The entitlement is calculated for the current payroll month returned by the service
        ' itself.
        Service.CalculateEmployeeVacationEntitlements(Service.GetEmployee(TestData.Cluster, TestData.Prop, "000002"), Service.GetCurrentPayrollMonth(TestData.Cluster, TestData.Prop), True)

        Using Cxt As New BayanEntities(ConnStr)
            ' Single shows that one entitlement row was written, and it holds the lower band's 14
            ' days.
            Assert.Equal(14D, Cxt.Set(Of EmployeeVacationEntitlement)().Single().EntitlementDays)
        End Using
    End Sub

    <Fact>
    Public Sub DocumentWithoutTheExpiryDateItsTypeRequiresIsRefused()
        TestData.SeedEmployee(ConnStr, "000002")
        ' The passport type here requires an expiry date, and the document below has none.
        TestData.Add(ConnStr, New OfficialDocumentType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .DocumentTypeCode = 1, .DocumentTypeName = "Passport", .ExpiryDateRequired = True})
        Dim Document As New EmployeeOfficialDocument With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .DocumentTypeCode = 1, .DocumentNumber = "P123"}
        ' The insert is refused with RequiredFieldException, while the same document without that
        ' requirement was accepted in the once-per-type test.
        Assert.Throws(Of RequiredFieldException)(Sub() Call New HR(ConnStr).InsertEmployeeOfficialDocument(Document))
    End Sub

    <Fact>
    Public Sub DependantDocumentWithoutTheExpiryDateItsTypeRequiresIsRefused()
        TestData.SeedEmployee(ConnStr, "000002")
        ' The same passport type that requires an expiry date is seeded, together with a dependant
        ' of 000002 numbered 1 for the document to belong to.
        TestData.Add(ConnStr, New OfficialDocumentType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .DocumentTypeCode = 1, .DocumentTypeName = "Passport", .ExpiryDateRequired = True},
                     New EmployeeDependant With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .DependantNumber = 1, .DependantTypeCode = "S", .DependantName = "Lina", .BirthDate = #2/2/2015#})
        Dim Document As New EmployeeDependantOfficialDocument With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .DependantNumber = 1, .DocumentTypeCode = 1, .DocumentNumber = "P123"}
        ' A dependant's document is held to the same expiry rule as the employee's own documents.
        Assert.Throws(Of RequiredFieldException)(Sub() Call New HR(ConnStr).InsertEmployeeDependantOfficialDocument(Document))
    End Sub

    ''' <summary>
    ''' December 2023's system overtime credit of 1 day, then accrued overtime entered in January:
    ''' January's credit is added beside December's, which stays.
    ''' </summary>
    <Fact>
    Public Sub OvertimeEnteredInAMonthKeepsTheEarlierMonthsOvertimeCredit()
        TestData.SeedEmployee(ConnStr, "000002")
        TestData.SeedPayrollSetup(ConnStr)
        TestData.Add(ConnStr, New OvertimeType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .OTTypeCode = "N", .OTTypeName = "Normal", .OTRate = 1.5D},
                     New OvertimeSetup With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop},
                     New VacationType With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .VacationTypeCode = "OV", .VacationTypeName = "Overtime"},
                     New EmployeeVacation With {.ClusterCode = TestData.Cluster, .PropertyCode = TestData.Prop, .EmployeeNumber = "000002", .VacationTypeCode = "OV", .AdjustmentFlag = "T",
                                                .StartDate = #12/31/2023#, .VacationDays = 1D, .Credit = True, .AddedBySystem = True})
        Using Cxt As New BayanEntities(ConnStr)
            Cxt.Set(Of AttendanceSetup)().Single().OvertimeVacationTypeCode = "OV"
            Cxt.Set(Of TKShift)().Single().OTRateHours = 8D
            Cxt.SaveChanges()
        End Using
        ' Document D1 holds 4 accrued hours on 17 January. At 8 rate hours a day this adds 0.5
        ' day.
        Call New HR(ConnStr).InsertOvertime(TestData.Cluster, TestData.Prop, TestData.Month, #1/17/2024#, "D1", "000002", "N", 1.5D, 4D, True, 1, True)

        Using Cxt As New BayanEntities(ConnStr)
            ' The rows are sorted by start date, so December's 1 day comes first and January's 0.5
            ' second. Two rows show that December's credit was kept and not replaced.
            Assert.Equal({1D, 0.5D}, Cxt.EmployeeVacations.OrderBy(Function(V) V.StartDate).Select(Function(V) V.VacationDays).ToArray())
        End Using
    End Sub

End Class
